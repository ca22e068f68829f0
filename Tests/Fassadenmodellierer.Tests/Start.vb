' Starts the facade modeller as Form1_Load does, behind its licence check: the registry and data in
' place (stubs/DormerioSetup, data/), the steps before the check, then the steps that follow it.
' The form's Load handler is taken off, so showing the form never runs the check itself.
Imports System.Reflection
Imports FM = Fassadenmodellierer.Fassadenmodellierer

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Start
    Private Const Alle As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>Calls a member of the form, also a private one.</summary>
    Public Function Rufe(ByVal f As FM, ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(FM).GetMethod(name, Alle).Invoke(f, args)
    End Function

    ''' <summary>A field of the form, also a private one.</summary>
    Public Function Wert(ByVal f As FM, ByVal name As String) As Object
        Dim fi As FieldInfo = GetType(FM).GetField(name, Alle)
        If fi Is Nothing Then Return GetType(FM).GetProperty(name, Alle).GetValue(f, Nothing)
        Return fi.GetValue(f)
    End Function

    Public Sub Setze(ByVal f As FM, ByVal name As String, ByVal value As Object)
        GetType(FM).GetField(name, Alle).SetValue(f, value)
    End Sub

    ''' <summary>A click on a control of the form, through its own handler.</summary>
    Public Sub Klicke(ByVal f As FM, ByVal handler As String)
        Rufe(f, handler, Nothing, EventArgs.Empty)
    End Sub

    Public Function Starte() As FM
        DormerioSetup.Setup.Run(DormerioSetup.Setup.DefaultDataRoot(), "deu")
        Dim f As New FM
        GetType(Form).GetEvent("Load").RemoveEventHandler(f, [Delegate].CreateDelegate(GetType(EventHandler), f, GetType(FM).GetMethod("Form1_Load", Alle)))
        ' before the licence check
        Dim bild As PictureBox = Wert(f, "PictureBox1")
        bild.Image = New Drawing.Bitmap(bild.Width, bild.Height)
        Setze(f, "oGrafik", Drawing.Graphics.FromImage(bild.Image))
        Rufe(f, "getETCPathFromRegistry")
        f.RESXconfig = f.RESFolder & "cfg.resx"
        f.RESXlink = f.RESFolder & Rufe(f, "holeLinkDateiName", f.RESFolder, "link")
        f.RESXdeu = f.RESFolder & "lang_deu.resx"
        f.setzeLanguage()
        Rufe(f, "leseTextRessourcen")
        Rufe(f, "check_working_modus")
        Rufe(f, "getNemPathes")
        Setze(f, "PRJFolder", Rufe(f, "getNemPrjPath"))
        Directory.CreateDirectory(Pfad(f.TMPFolder & "xml\output"))
        ' after it
        f.setzeStartwerte()
        Rufe(f, "leseConfigRessourcen")
        f.leseLinkRessource()
        f.ladeConfig(f.RESFolder & "standard.fcg")
        Setze(f, "DBStack", New ArrayList)
        For Each ftp As String In Directory.GetFiles(Pfad(f.RESFolder & "ftp\" & Wert(f, "language")), "*.ftp")
            f.ComboBoxVorlage.Items.Add(Path.GetFileNameWithoutExtension(ftp))
        Next
        f.ComboBoxVorlage.SelectedIndex = 0
        Setze(f, "UserCall", False)
        Rufe(f, "ComboBoxVorlage_SelectedIndexChanged", Nothing, Nothing)
        f.drwDB.Clear()
        f.drwAktElements.Add(0)
        f.erzeugeFassade()
        f.optimiereDB()
        Rufe(f, "Zeichne", f.FassadeDB)
        Rufe(f, "RadioButtonFassade_Click", Nothing, Nothing)
        Rufe(f, "speichereAktuellenStand", f.FassadeDB)
        f.ausgabeListe(f.FassadeDB)
        Setze(f, "UserCall", True)
        Return f
    End Function

    ''' <summary>A path of the program (backslashes) as this system writes it.</summary>
    Public Function Pfad(ByVal p As String) As String
        Return p.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function
End Module
