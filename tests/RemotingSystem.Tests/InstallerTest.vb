''' <summary>
''' Checks, by reflection over the server assembly, that its installer registers RemotingServer as
''' an automatic service under LocalSystem.
''' </summary>
Public Class InstallerTest
    <Fact>
    Public Sub InstallsTheServiceRemotingServer()
        ' The class that installutil runs: the one marked RunInstaller(True).
        Dim installerType As Type = GetType(Servicer).Assembly.GetTypes().Single( _
         Function(t) RunInstallerAttribute.Yes.Equals(TypeDescriptor.GetAttributes(t)(GetType(RunInstallerAttribute))))
        Dim installer As Installer = CType(Activator.CreateInstance(installerType), Installer)
        ' Single fails the test if the installer holds no ServiceInstaller or more than one.
        Dim service As ServiceInstaller = installer.Installers.OfType(Of ServiceInstaller)().Single()
        Assert.Equal("RemotingServer", service.ServiceName)
        Assert.Equal(ServiceStartMode.Automatic, service.StartType)
        Assert.Equal(ServiceAccount.LocalSystem, installer.Installers.OfType(Of ServiceProcessInstaller)().Single().Account)
    End Sub
End Class
