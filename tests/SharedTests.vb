''' <summary>
''' The licence store and the shared error reporter. The device id comes from a Windows CE library
''' that is not here, so the licence check refuses and the program stays a trial.
''' </summary>
<TestFixture>
Public Class SharedTests

    <Test>
    Public Sub LicenceCheckRefusesAndTrialLimitsApply()
        Dim store As New Licensing2.LicenseStore()

        Assert.IsFalse(store.IsLicenseValid())
        Assert.IsFalse(store.TryActivate(New String("A"c, 25), New String("a"c, 15)))
        ' The data store lifts its subject and lesson limits only for Licensed.
        Assert.AreEqual(Licensing2.LicenseStore.LicenseStatus.Trial, store.GetStatus())
    End Sub

    <Test>
    Public Sub MissingDeviceIdIsLoggedThroughTheJoinedReporter()
        ' LicenseStore reports through ErrorHandling2.ErrorReporter.npu, which is the 002 error log.
        Dim log As String = Path.Combine(ErrorHandling2.ErrorReporter.GetAppDirectory(), GetType(Licensing2.LicenseStore).Assembly.GetName().Name)
        If File.Exists(log) Then File.Delete(log)

        Assert.AreEqual("", New Licensing2.LicenseStore().BuildSerialCode())
        StringAssert.Contains(GetType(DllNotFoundException).FullName, File.ReadAllText(log))
    End Sub

End Class
