' Applies a user's menu and button permissions to the main form. MenuVisible loads that user's
' SecurityMast rows into the shared rs1 table. It walks the top-level menu, and through
' ScanSubItems every nested item, hiding entries the table does not mark visible. It then fills
' the thirty side buttons through TblMnuView from ButViews. ScanSubItems reads rs1, so it must run
' while MenuVisible has that table filled. MenuVisibles hides the whole menu tree without reading
' permissions.
Imports System.Management
Imports System.Math
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb

Partial Module conset
  'ControlCode AS Code,Visible,Active,Access

  Function MenuVisible(ByVal StrUserCode As Double) As Boolean
    MenuVisible = False
    company(compcode)
    On Error GoTo ERR1
    '<--------VARI
    SKCREATE1("delete from SecurityMast where isnull(Oper_Code,0)=0", MainCon)
    If VisibleCon.State <> 0 Then VisibleCon.Close()
    VisibleCon.ConnectionString = MainStr
    VisibleCon.Open()
    rs1 = New DataTable
    ' StrUserCode goes through Val and is concatenated into the query, so the filter is on a
    ' single numeric operator code.
    ada1 = New SqlClient.SqlDataAdapter("select ControlCode,Visible,Active,Access from .dbo.SecurityMast with (nolock) where Oper_Code=" & Val(StrUserCode), VisibleCon)
    cmd1 = New SqlClient.SqlCommandBuilder(ada1)
    ada1.Fill(rs1)
    Dim menuItem As System.Windows.Forms.MenuItem
    Dim TblArr As DataRow()
    'SELECT ALL ROWS and ASSIGN TO A TABLE
    For Each menuItem In MainForm.SKMainMenu.MenuItems
      ' Only already visible items are checked, so a permission row can keep an item shown but
      ' never reveal a hidden one. Children of hidden items are not scanned.
      If menuItem.Visible = True Then
        ' A menu item with no matching ControlCode row is hidden. For example, a row whose Visible
        ' is " y " becomes "Y" after Trim and UCase, and the item stays shown.
        TblArr = rs1.Select("ControlCode='" & menuItem.Tag & "'")
        If TblArr.Length > 0 Then
          If UCase(Trim(TblArr(0)("Visible").ToString + "")) = "Y" Then
            menuItem.Visible = True
          Else
            menuItem.Visible = False
          End If
        Else
          menuItem.Visible = False
        End If
        ScanSubItems(menuItem, StrUserCode)
      End If
    Next
    ' This grants all flags to operator 1 only after the menu has been scanned, so the change
    ' shows on a later call.
    If UserName = "DEVUSER.A" And UserCode = 1 Then
      SKCREATE("update securitymast set active='Y',visible='Y',access='Y' where Oper_Code=1", MainCon)
    End If
    If VisibleCon.State <> 0 Then VisibleCon.Close()
    ' rs1 is emptied here, so ScanSubItems called after this point would find no rows and hide
    ' every visible item it reaches.
    rs1.Clear()
    rs1 = New DataTable
    '<--------

    TblMnuView(MainForm.TblLcmd1, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd2, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd3, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd4, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd5, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd6, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd7, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd8, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd9, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd10, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd11, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd12, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd13, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd14, Val(StrUserCode))
    TblMnuView(MainForm.TblLcmd15, Val(StrUserCode))

    TblMnuView(MainForm.TblRcmd1, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd2, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd3, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd4, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd5, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd6, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd7, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd8, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd9, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd10, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd11, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd12, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd13, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd14, Val(StrUserCode))
    TblMnuView(MainForm.TblRcmd15, Val(StrUserCode))
    Exit Function
' Any failure shows the message, closes the connection and ends the whole application with End.
ERR1:
    MsgBox(Err.Description)
    If VisibleCon.State <> 0 Then VisibleCon.Close()
    End
  End Function

  Function MenuVisibles(ByVal StrUserCode As Double) As Boolean
    MenuVisibles = False
    On Error GoTo ERR1
    Dim menuItem As System.Windows.Forms.MenuItem
    For Each menuItem In MainForm.SKMainMenu.MenuItems
      ' Top-level items are hidden unconditionally. True is returned only if the loop finishes
      ' without error.
      menuItem.Visible = False
      ScanSubItemss(menuItem, StrUserCode)
    Next
    Return True
ERR1:
    MsgBox(Err.Description)
    End
  End Function
  Private Sub ScanSubItemss(ByVal menuItem As System.Windows.Forms.MenuItem, ByVal StrUserCode As Double)
    On Error GoTo ERR1
    Static Level As Integer
    Level = Level + 1
    For Each subMenu As System.Windows.Forms.MenuItem In menuItem.MenuItems
      ' Every descendant is hidden, and parents are recursed into so deeper levels are reached
      ' too.
      subMenu.Visible = False
      If subMenu.IsParent Then
        ScanSubItemss(subMenu, StrUserCode)
      End If
    Next
    Level = Level - 1
    Exit Sub
ERR1:
    MsgBox(Err.Description)
    End
  End Sub

  Public Sub TblMnuView(ByVal TblMnu As System.Windows.Forms.Button, ByVal UserCode As Double)
    Dim TblMnu1 As SqlClient.SqlDataReader
    Dim TblMnu2 As System.Windows.Forms.Button
    On Error GoTo ERR1
    TblMnu2 = TblMnu
    ' The button is blanked first, so a zero user code, a missing row or an error leaves it empty.
    TblMnu2.Text = "" : TblMnu2.Tag = ""
    If Not Val(UserCode) = 0 Then
      ' Only the first ButViews row for this button name and user is used, and rows flagged de='Y'
      ' are skipped.
      TblMnu1 = SKDATA1("Select MnuText,MnuName from .dbo.ButViews with (nolock) where ButID='" & Trim(TblMnu.Name) & "' and  oper_code=" & UserCode & " and isnull(de,'')<>'Y'", MainCon)
      If TblMnu1.Read Then
        TblMnu2.Text = Trim(TblMnu1.Item("MnuText") & "")
        TblMnu2.Tag = Trim(TblMnu1.Item("MnuName") & "")
        ' The stored menu name must also pass SKVisible, otherwise the button is blanked again.
        If SKVisible(TblMnu2.Tag, UserCode) = True Then
        Else
          TblMnu2.Text = "" : TblMnu2.Tag = ""
        End If
      End If
    End If
    TblMnu2 = Nothing
' Errors here are swallowed silently. Success also falls through to this label and simply returns.
ERR1:

  End Sub
  Private Sub ScanSubItems(ByVal menuItem As System.Windows.Forms.MenuItem, ByVal StrUserCode As Double)
    On Error GoTo ERR1
    Static Level As Integer
    Dim TblArr As DataRow()
    Dim subMenus As System.Windows.Forms.MenuItem
    Level = Level + 1
    'SELECT subMenu BY SubItem
    For Each subMenus In menuItem.MenuItems
      If subMenus.Visible = True Then
        ' This applies the same rule as the top level: an item without a "Y" row is hidden, and
        ' visible parents are searched recursively.
        TblArr = rs1.Select("ControlCode='" & subMenus.Tag & "'")
        If TblArr.Length > 0 Then
          If UCase(Trim(TblArr(0)("Visible").ToString + "")) = "Y" Then
            subMenus.Visible = True
          Else
            subMenus.Visible = False
          End If
        Else
          subMenus.Visible = False
        End If
        If subMenus.IsParent Then
          ScanSubItems(subMenus, StrUserCode)
        End If
      End If
    Next
    Level = Level - 1
    '<----
    Exit Sub
ERR1:
    MsgBox(Err.Description)
    End
  End Sub
End Module
