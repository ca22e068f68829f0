' Stand-in for the CAD host's COM interop NALLCOMSERVERLib (not the real server): the host
' application, its active project and working mode, its licence service. The host's folders come
' from the registry keys its installer writes (stubs/DormerioSetup): the data root holds USR\ and
' PRJ\<project>\. AllplService (Service.vb) does the host's commands.
Namespace NALLCOMSERVERLib
    Public Enum AllWorkingMode
        AllWorkingModeProject = 0
        AllWorkingModePlanning = 1
    End Enum

    Public Class AllplApplication
        Public Const InstallKey As String = "Software\Dormebex\Dormerio\2008.0\InstallRoot"

        ''' <summary>The host's data root (DataDrive and DataPath of its installation).</summary>
        Public ReadOnly Property DataPath() As String
            Get
                Using k As RegistryKey = Registry.LocalMachine.OpenSubKey(InstallKey)
                    If k Is Nothing Then Throw New InvalidOperationException("host not installed: no " & InstallKey)
                    Return CStr(k.GetValue("DataDrive", "")) & CStr(k.GetValue("DataPath", "")) & "\"
                End Using
            End Get
        End Property

        ''' <summary>The user's folder (USR), which holds the programs' local settings.</summary>
        Public ReadOnly Property UsrPath() As String
            Get
                Return DataPath & "USR\"
            End Get
        End Property

        ''' <summary>The host is in one of its own functions (a menu interaction); the stand-in never is.</summary>
        Public ReadOnly Property InInteraction() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>A free NDW file or plan is open instead of a project drawing; never in the stand-in.</summary>
        Public ReadOnly Property FreeDocumentOpen() As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property ActiveProject() As AllplProject
            Get
                Return New AllplProject With {.Path = DataPath & "PRJ\" & AllplProject.DefaultName & "\"}
            End Get
        End Property
    End Class

    Public Class AllplProject
        Public Const DefaultName As String = "Project"
        ''' <summary>The project's folder.</summary>
        Public Property Path As String

        ''' <summary>The stand-in's project is always open for construction, never in planning mode.</summary>
        Public ReadOnly Property WorkingMode() As AllWorkingMode
            Get
                Return AllWorkingMode.AllWorkingModeProject
            End Get
        End Property
    End Class

    ''' <summary>The host's licence service. The stand-in holds no licences: every request is refused.</summary>
    Public Class AllplLicenseService
        Public Function RequestLicense(ByVal product As String) As Boolean
            Return False
        End Function
    End Class
End Namespace

Namespace Interop.NALLCOMSERVERLib
    ''' <summary>The interop assembly's own namespace; the program imports it and uses none of it.</summary>
    Public Module InteropInfo
        Public Const TypeLibrary As String = "NALLCOMSERVERLib"
    End Module
End Namespace
