' areacitycate: fills the lookup lists of the customer screens from the masters. The screen is
' named by number (g): 1 is the KYC screen (FrmKYC), which reloads its lists when it starts an
' add or a view.
Module areacitycate

    Public Sub area1(ByVal g As Short)
        If g = 1 Then FrmKYC.CboArea = AreaBox(FrmKYC.CboArea)
    End Sub

    Public Sub city1(ByVal g As Short)
        If g = 1 Then FrmKYC.CboCity = CityBox(FrmKYC.CboCity)
    End Sub

    Public Sub cate(ByVal g As Short)
        If g = 1 Then FrmKYC.CboCategory = CategoryBox(FrmKYC.CboCategory)
    End Sub

    Public Sub occupation(ByVal g As Short)
        If g = 1 Then FrmKYC.CboOccupation = FillComboBoxNormal(FrmKYC.CboOccupation, "select distinct Occupation Name from .dbo.Params with (nolock) where isnull(Occupation,'')<>'' and isnull(Active,'')<>'N' order by Occupation", MainCon, "")
    End Sub

    Public Sub religion(ByVal g As Short)
        If g = 1 Then FrmKYC.CboReligion = ReligionBox(FrmKYC.CboReligion)
    End Sub

    Public Sub bloodgroup(ByVal g As Short)
        If g = 1 Then FrmKYC.CboBloodGroup = BloodGroupBox(FrmKYC.CboBloodGroup)
    End Sub

    ''' <summary>The family members already entered for customers (CustomerDetails.Person).</summary>
    Public Sub Member(ByVal g As Short)
        If g = 1 Then FrmKYC.cbomember = FillComboBoxNormal(FrmKYC.cbomember, "select distinct Person Name from .dbo.CustomerDetails with (nolock) where isnull(Person,'')<>'' order by Person", MainCon, "")
    End Sub
End Module
