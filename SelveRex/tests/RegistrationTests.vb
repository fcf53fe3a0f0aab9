''' <summary>
''' The COM register functions record the add-in for each host it supports, and the worksheet
''' functions as an Excel automation add-in; the unregister functions remove the records again.
''' </summary>
Public Class RegistrationTests

    Private Shared Function Registered(ByVal path As String) As Boolean
        Dim k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\" & path)
        If k Is Nothing Then Return False
        k.Close()
        Return True
    End Function

    <Xunit.Fact>
    Public Sub AddinModuleRegistersForExcelAndWord()
        AddinModule.AddinRegister(GetType(AddinModule))
        Xunit.Assert.True(Registered("Excel\Addins\SelveRex.AddinModule"))
        Xunit.Assert.True(Registered("Word\Addins\SelveRex.AddinModule"))
        AddinModule.AddinUnregister(GetType(AddinModule))
        Xunit.Assert.False(Registered("Excel\Addins\SelveRex.AddinModule"))
        Xunit.Assert.False(Registered("Word\Addins\SelveRex.AddinModule"))
    End Sub

    <Xunit.Fact>
    Public Sub WorksheetFunctionsRegisterAsExcelAutomationAddin()
        Encoder2D.AddinRegister(GetType(Encoder2D))
        Xunit.Assert.True(Registered("Excel\AutomationAddins\SelveRex.Encoder2D"))
        Encoder2D.AddinUnregister(GetType(Encoder2D))
        Xunit.Assert.False(Registered("Excel\AutomationAddins\SelveRex.Encoder2D"))
    End Sub

End Class
