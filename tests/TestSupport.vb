Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Linq
Imports OBVITO

''' <summary>
''' What the tests share: SQL against the shared databases,
''' calling a screen's own handlers, and answering the message boxes the screens show.
''' </summary>
Friend Module TestSupport
    Private Const Server As String = "Data Source=127.0.0.1,14330;User ID=sa;Password=obvito;Initial Catalog="

    Public Function Exec(ByVal db As String, ByVal sql As String, ParamArray params() As SqlParameter) As Integer
        Using con As New SqlConnection(Server & db)
            con.Open()
            Dim cmd As New SqlCommand(sql, con)
            cmd.Parameters.AddRange(params)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(ByVal db As String, ByVal sql As String, ParamArray params() As SqlParameter) As Object
        Using con As New SqlConnection(Server & db)
            con.Open()
            Dim cmd As New SqlCommand(sql, con)
            cmd.Parameters.AddRange(params)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Public Function Rows(ByVal db As String, ByVal sql As String, ParamArray params() As SqlParameter) As DataTable
        Using con As New SqlConnection(Server & db)
            Dim da As New SqlDataAdapter(sql, con)
            da.SelectCommand.Parameters.AddRange(params)
            Dim t As New DataTable
            da.Fill(t)
            Return t
        End Using
    End Function

    Public Function P(ByVal name As String, ByVal value As Object) As SqlParameter
        Return New SqlParameter(name, value)
    End Function

    ''' <summary>
    ''' Adds the flag column BR(code) to a table for each branch that lacks it. Saves that clear the
    ''' column for every branch need it for the branches other tests make, as a branch's own has it.
    ''' </summary>
    Public Sub BranchFlagColumns(ByVal table As String)
        For Each b As DataRow In Rows("DDDDDMAIN", "select BranchCode from Branch where BranchCode<>0 and 'BR'+cast(BranchCode as varchar(20)) not in (select COLUMN_NAME from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME=@t)", P("@t", table)).Rows
            Exec("DDDDDMAIN", "ALTER TABLE " & table & " ADD BR" & CLng(b("BranchCode")) & " varchar(1) NULL")
        Next
    End Sub

    ''' <summary>A number no other test run uses, for codes and names of the test's own rows.</summary>
    Public Function Unique() As Integer
        Return 700000 + CInt((DateTime.UtcNow.Ticks \ 10000) Mod 290000)
    End Function

    ''' <summary>Calls a screen's own (private) handler or routine.</summary>
    Public Function Run(ByVal screen As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = screen.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.IgnoreCase)
        Try
            Return m.Invoke(screen, args)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Opens a screen as its MainForm menu handler does: the picture hidden, VISIBLES, then Show,
    ''' or restore and bring to front.
    ''' </summary>
    Public Sub OpenAsMenu(ByVal f As MainForm, ByVal screen As Form)
        f.Picture1.Visible = False
        f.VISIBLES()
        If screen.Visible = False Then
            screen.Show()
        Else
            screen.WindowState = FormWindowState.Normal
            screen.BringToFront()
        End If
    End Sub

    Public Function Enter() As KeyEventArgs
        Return New KeyEventArgs(Keys.Enter)
    End Function

    ''' <summary>Answers the next password dialog (FrmMsgBox) with the text, as Enter in it does.</summary>
    Public Function Password(ByVal text As String) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               Dim box As FrmMsgBox = Global.OBVITO.My.MyProject.Forms.FrmMsgBox
                               If box.Visible Then
                                   t.Stop()
                                   box.TxtInput.Text = text
                                   Run(box, "TxtInput_KeyDown", box.TxtInput, Enter())
                               End If
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Answers each message box that opens with the next of the given buttons (the last one
    ''' again when they run out) and keeps the messages' captions and texts. Dispose stops it.
    ''' </summary>
    Public Class Answers
        Implements IDisposable
        Private ReadOnly Buttons() As String
        Private ReadOnly T As New Timer With {.Interval = 100}
        Public ReadOnly Shown As New List(Of String)

        Public Sub New(ParamArray buttons() As String)
            Me.Buttons = buttons
            AddHandler T.Tick, AddressOf Tick
            T.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If Not f.Visible Then Continue For
                If f.GetType().Name.IndexOf("MessageBox", StringComparison.OrdinalIgnoreCase) < 0 Then Continue For
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Shown.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                Dim want As String = Buttons(Math.Min(Shown.Count - 1, Buttons.Length - 1))
                Dim b As Button = FindButton(f, want)
                If b Is Nothing Then b = FindButton(f, "OK")
                If b IsNot Nothing Then b.PerformClick() Else f.Close()
            Next
        End Sub

        Private Function FindButton(ByVal c As Control, ByVal text As String) As Button
            For Each child As Control In c.Controls
                If TypeOf child Is Button AndAlso String.Equals(child.Text.Replace("&", ""), text, StringComparison.OrdinalIgnoreCase) Then Return CType(child, Button)
                Dim inner As Button = FindButton(child, text)
                If inner IsNot Nothing Then Return inner
            Next
            Return Nothing
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            T.Stop()
            T.Dispose()
        End Sub
    End Class
End Module
