' Stand-in for the CAD host's installer (not the real one): it writes the registry keys that the
' installer would, pointing the host's data folders at the folder data/ that ships with the code.
' Under Mono the registry is a file tree (HKLM /etc/mono/registry, HKCU ~/.mono/registry).
' Start: mono DormerioSetup.exe [data folder] [language]
Public Module Setup
    Public Const RootKey As String = "Software\Dormebex\Dormerio\2008.0"

    Public Function Main(ByVal args() As String) As Integer
        Dim dataRoot As String = If(args.Length > 0, args(0), DefaultDataRoot())
        Dim language As String = If(args.Length > 1, args(1), "deu")
        Run(dataRoot, language)
        Console.WriteLine("registry set: " & RootKey & "\InstallRoot DataPath=" & dataRoot & ", Language=" & language)
        Return 0
    End Function

    ''' <summary>The folder data/ of the checkout this program was built in.</summary>
    Public Function DefaultDataRoot() As String
        Dim dir As New IO.DirectoryInfo(IO.Path.GetDirectoryName(GetType(Setup).Assembly.Location))
        While dir IsNot Nothing AndAlso Not IO.Directory.Exists(IO.Path.Combine(dir.FullName, "data"))
            dir = dir.Parent
        End While
        If dir Is Nothing Then Throw New IO.DirectoryNotFoundException("no folder data/ above " & GetType(Setup).Assembly.Location)
        Return IO.Path.Combine(dir.FullName, "data")
    End Function

    ''' <summary>Writes the installer's keys: the data root under InstallRoot and the user's language.</summary>
    Public Sub Run(ByVal dataRoot As String, Optional ByVal language As String = "deu")
        For Each hive As RegistryKey In {Registry.LocalMachine, Registry.CurrentUser}
            Using k As RegistryKey = hive.CreateSubKey(RootKey & "\InstallRoot")
                k.SetValue("DataDrive", "")
                k.SetValue("DataPath", dataRoot.TrimEnd("/"c, "\"c))
                k.SetValue("NetDrive", "")
                k.SetValue("NetPath", dataRoot.TrimEnd("/"c, "\"c))
            End Using
            Using k As RegistryKey = hive.CreateSubKey(RootKey & "\Settings")
                k.SetValue("Language", language)
            End Using
        Next
    End Sub
End Module
