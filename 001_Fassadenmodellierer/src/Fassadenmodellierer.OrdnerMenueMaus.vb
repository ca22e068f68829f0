' Supports the facade-drawing form with folder creation, file version text, registry lookups for
' install paths and language, a check of the project's working mode, the File and Help menu
' handlers, mouse selection of fields in the picture box, and keystroke filters for the input
' boxes. Registry reads all go through GetRegistryValue, which the CurrentUser and LocalMachine
' wrappers call with 0 or 1; getETCPathFromRegistry and setzeLanguage use them to fill ETCFolder,
' RESFolder, language and LCID. A left click hit-tests the rectangles in drwDB, then updates the
' shared selection list drwAktElements according to the flags ChkFeld, ChkZeile, ChkSpalte and
' chkSumme, loads the matching panel and redraws. UserCall is cleared while state changes in code,
' and the resize handler redraws only while it is set.
Option Explicit On 

Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Path
Imports System.Math
Imports Microsoft.Win32
Imports NALLCOMSERVERLib

Partial Public Class Fassadenmodellierer
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "folder planning"

    '''''''''legt Verzeichnis  dir an
    '''''''''     Exceptions: ArgumentNullException
    '''''''''                 ArgumentException
    '''''''''                 IOException
    Function CreateDirectory(ByVal dir As String) As Boolean
        ' Constructor errors are split by type: a Nothing path gives ArgumentNullException and an
        ' invalid path gives ArgumentException. Each is rethrown as ApplicationException with the
        ' original as inner exception, so callers only need to catch one type. The function
        ' returns True only after Create succeeds; a failure throws instead of returning False.
        Dim info As DirectoryInfo
        Try
            info = New DirectoryInfo(dir)
        Catch e As ArgumentNullException
            Dim argnullex As ArgumentNullException = e
            Throw New ApplicationException("CreateDirector: Verzeichnisangabe ist Nothing.", argnullex)
        Catch e As ArgumentException
            Dim argex As ArgumentException = e
            Throw New ApplicationException("CreateDirector: Verzeichnisangabe ist falsch.", argex)
        End Try
        Try
            ' DirectoryInfo.Create also creates missing parent folders, and a folder that already
            ' exists is not an error.
            info.Create()
        Catch e As IOException
            Dim ioex As IOException = e
            Throw New ApplicationException("CreateDirector: Verzeichnis kann nicht erstellt werden.", ioex)
        End Try
        Return True
    End Function


    '''''''''ermittelt Version, Datum, Beschreibung, Copyright  über die Dateienn
    '''''''''     Exceptions: ArgumentNullException
    '''''''''                 ArgumentException
    '''''''''                 Exception
    Function GetFileVersionInfo(ByVal name As String) As String
        Dim vi As FileVersionInfo
        Dim vstr As String = ""
        Try
            ' Besides the two argument errors, a missing file raises FileNotFoundException, which
            ' falls into the general Catch and is wrapped with the file name.
            vi = FileVersionInfo.GetVersionInfo(name)
        Catch e As ArgumentNullException
            Dim argnullex As ArgumentNullException = e
            Throw New ApplicationException("GetFileVersionInfo: " & name & " ist Nothing.", argnullex)

        Catch e As ArgumentException
            Dim argex As ArgumentException = e
            Throw New ApplicationException("GetFileVersionInfo: " & name & " ist leer.", argex)
        Catch e As Exception
            ' alles andere 
            Throw New ApplicationException("GetFileVersionInfo: " & name & " Ausnahme: ", e)
        End Try

        vstr = vstr & vi.Comments & vbCrLf
        vstr = vstr & vbCrLf
        vstr = vstr & "Version " & vi.FileVersion & vbCrLf
        vstr = vstr & vbCrLf
        vstr = vstr & "Copyright " & vi.LegalCopyright & vbCrLf
        vstr = vstr & strReadResX("AllRightsReserved") & " - All rights reserved          " & vbCrLf
        Return vstr
    End Function

    '''''''''ermittelt den Pfad für Patterns.  über die Registry
    '''''''''     Exceptions: ArgumentNullException
    '''''''''                 ArgumentException
    '''''''''                 Exception
    Sub getETCPathFromRegistry()
        Dim LocalPatterns As String = ""
        Dim ALLPLpath As String
        Dim dataDrive As String = ""
        Dim dataPath As String = ""
        ALLPLpath = ""
        'retrieve ALLFASpath
        If b_additionalRegMessagesIsEnabled Then MsgBox("getETCPathFromRegistry DataDrive")

        ' Both parts are read from LocalMachine under the InstallRoot key of the version held in
        ' DormerioVersion, so a missing key leads to the error path in GetRegistryValue.
        dataDrive = GetRegistryValueFrom_LocalMachine("Software\Dormebex\Dormerio\" & DormerioVersion & "\InstallRoot", "DataDrive")
        If b_additionalRegMessagesIsEnabled Then MsgBox("getETCPathFromRegistry DataPath")
        dataPath = GetRegistryValueFrom_LocalMachine("Software\Dormebex\Dormerio\" & DormerioVersion & "\InstallRoot", "DataPath")
        ' Example: DataDrive "D:" and DataPath "\Data" give "D:\Data\", so ETCFolder becomes
        ' "D:\Data\ETC\" and RESFolder becomes "D:\Data\ETC\FacadeModeler\". DataPath is expected
        ' to start with a backslash and to have none at the end.
        ALLPLpath = dataDrive & dataPath & "\"
        LocalPatterns = ALLPLpath & "ETC\"
        RESFolder = LocalPatterns & "FacadeModeler\"
        ETCFolder = LocalPatterns
    End Sub

    '''''''''ermittelt Werte aus der Registry  in CurrentUser
    '''''''''     Exceptions: SecurityException
    '''''''''           Attempted to open the subkey in write mode but the user does not have the necessary permissions.
    '''''''''                 The user does not have the permissions required to read from the registry key.
    '''''''''     Ausnahmefehler in registry, RegReadError wird auf true gesetzt!
    Function GetRegistryValueFrom_CurrentUser(ByVal strSubKey As String, ByVal strValue As String) As String
        ' Passes 0 to GetRegistryValue, which selects the CurrentUser hive.
        GetRegistryValueFrom_CurrentUser = GetRegistryValue(0, strSubKey, strValue)
    End Function

    '''''''''ermittelt Werte aus der Registry  in LocalMachine
    '''''''''     Exceptions: SecurityException
    '''''''''           Attempted to open the subkey in write mode but the user does not have the necessary permissions.
    '''''''''                 The user does not have the permissions required to read from the registry key.
    '''''''''     Ausnahmefehler in registry, RegReadError wird auf true gesetzt!
    Function GetRegistryValueFrom_LocalMachine(ByVal strSubKey As String, ByVal strValue As String) As String
        ' Passes 1 to GetRegistryValue, which selects the LocalMachine hive.
        GetRegistryValueFrom_LocalMachine = GetRegistryValue(1, strSubKey, strValue)
    End Function

    '''''''''ermittelt Werte aus der Registry  in CurrentUser oder LocalMachine
    '''''''''     Exceptions: SecurityException
    '''''''''           Attempted to open the subkey in write mode but the user does not have the necessary permissions.
    '''''''''                 The user does not have the permissions required to read from the registry key.
    '''''''''     Ausnahmefehler in registry, RegReadError wird auf true gesetzt!
    Function GetRegistryValue(ByVal inValue As Integer, ByVal strSubKey As String, ByVal strValue As String) As String
        ' inValue picks the hive: 0 means CurrentUser and 1 means LocalMachine. A missing value
        ' name yields an empty string. A failure shows strMsgRegReadError, and in the LocalMachine
        ' branch it also sets RegReadError and returns an empty string.
        Dim regkey As RegistryKey
        Dim relValue As Object
        Dim finalValue As String
        Dim retValue As String

        If inValue = 0 Then
            Try
                ' OpenSubKey opens the key read-only and returns Nothing for a missing key. The
                ' GetValue call below then throws, so a missing key is handled by the Catch.
                regkey = Registry.CurrentUser.OpenSubKey(strSubKey)

                If b_additionalRegMessagesIsEnabled Then MsgBox("Current User " & strSubKey & "   " & strValue & "  search")
                ' The default "" makes a missing value name return an empty string instead of
                ' Nothing, without raising an exception.
                relValue = regkey.GetValue(strValue, "")
                regkey.Close()

                ' CType turns a non-string registry value, such as a DWORD, into its text, so
                ' every caller gets a String.
                finalValue = CType(relValue, String)
                If b_additionalRegMessagesIsEnabled Then MsgBox("CurrentUser !" & finalValue & "!  found")
                retValue = finalValue
            Catch ex As Exception
                MsgBox(strMsgRegReadError, MsgBoxStyle.Critical, strMsgBoxError)
                GoTo ende
            End Try
            Return retValue
        End If
' The CurrentUser Catch jumps here. Because inValue is 0, the LocalMachine block is skipped and
' control reaches the empty-value check below.
ende:
        If inValue = 1 Then
            Try
                ' Same steps as the CurrentUser branch, except that errors also set RegReadError
                ' before returning an empty string.
                regkey = Registry.LocalMachine.OpenSubKey(strSubKey)
                If b_additionalRegMessagesIsEnabled Then MsgBox("LocalMachine " & strSubKey & "   " & strValue & "  search")
                relValue = regkey.GetValue(strValue, "")
                regkey.Close()

                finalValue = CType(relValue, String)
                If b_additionalRegMessagesIsEnabled Then MsgBox("LocalMachine !" & finalValue & "!  found")
            Catch ex As Exception
                MsgBox(strMsgRegReadError, MsgBoxStyle.Critical, strMsgBoxError)
                RegReadError = True
                finalValue = ""
            End Try
            Return finalValue
        End If
        ' In VB a Nothing value compares equal to "", so an unread value also counts as empty
        ' here. RegReadError is set and an empty string is returned.
        If relValue = "" Then
            RegReadError = True
            Return ""
        End If
        Return retValue
    End Function

    '''''''''prüft ob working mode = offen ist
    '''''''''     Exceptions: AllplException
    Sub check_working_modus()
        ' A new application object is created on each call; its ActiveProject supplies the working
        ' mode.
        Dim allplApp As New AllplApplication
        Dim allplProject As New AllplProject
        Dim workmod, workmodCheck As AllWorkingMode
        workmodCheck = New AllWorkingMode

        allplProject = allplApp.ActiveProject
        workmod = allplProject.WorkingMode
        ' In planning mode workingModeError is set and the user is warned; in every other mode the
        ' flag is cleared. Callers read workingModeError to decide whether to go on.
        If workmod = AllWorkingMode.AllWorkingModePlanning Then
            workingModeError = True
            MsgBox(strMsgBoxPlanModus, MsgBoxStyle.Exclamation, strMsgBoxError)
        Else
            workingModeError = False
        End If
    End Sub

    Sub checkUserRights()
        Dim ret As Integer
        Dim extFil As String
        Dim AllPath As String
        ' The batch file is looked up in the xml subfolder of TMPFolder, and Dir returns an empty
        ' string when it does not exist, so nothing runs in that case.
        AllPath = TMPFolder & "xml\CheckRights.bat"

        extFil = Dir(AllPath)
        If extFil = "" Then
            Exit Sub
        End If
        ' Nur Zeigen
        MsgBox(extFil)
        ' Program ausführen
        ret = Shell("""" & AllPath & """", AppWinStyle.MaximizedFocus, True, -1)

    End Sub

    Public Property FileName() As String
        Get
            ' Backed by m_DateiName.
            FileName = m_DateiName
        End Get
        Set(ByVal Value As String)
            m_DateiName = Value
        End Set
    End Property

    Public Property Drawing() As Boolean
        Get
            ' Backed by m_bZeichnen, which the handlers here set to True after each redraw.
            Drawing = m_bZeichnen
        End Get
        Set(ByVal Value As Boolean)
            m_bZeichnen = Value
        End Set
    End Property

#End Region

#Region "Menu"

    Private Sub MenuItemNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemNeu.Click
        ' Yes saves through MenuItemSave1_Click and then resets the facade, No only resets it, and
        ' Cancel leaves the current facade untouched.
        Select Case MsgBox(strMsgBoxSave, MsgBoxStyle.YesNoCancel, Me.Text)
            Case MsgBoxResult.Yes
                MenuItemSave1_Click(Nothing, Nothing)
                ButtonResetFassade_Click(Nothing, Nothing)
            Case MsgBoxResult.No
                ButtonResetFassade_Click(Nothing, Nothing)
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select
    End Sub

    Private Sub MenuItemOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemOpen.Click
        Dim filename As String
        ' The overall sizes are read before ladeFassade runs. When chkGlobalMatrix is set, these
        ' earlier values are written back into the size boxes and applied with ButtonApply_Click,
        ' so the opened file takes the former overall size.
        Dim gy As Double = FGroesseV
        Dim gx As Double = FGroesseH
        If OpenFileDialogXML.ShowDialog() = DialogResult.OK Then
            filename = OpenFileDialogXML.FileName
            ' The wait cursor covers the load and the optional apply step and is restored before
            ' the refresh.
            Cursor.Current = waitcursor
            ladeFassade(filename)
            If chkGlobalMatrix = True Then
                TextBoxEGroesseH.Text = CStr(gx)
                TextBoxEGroesseV.Text = CStr(gy)
                ButtonApply_Click(Nothing, Nothing)
            End If
            Cursor.Current = normalcursor
            PictureBox1.Refresh()
            Drawing = True
        End If
    End Sub

    Private Sub MenuItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSave.Click
        ' Always asks for a file name, unlike MenuItemSave1_Click.
        If SaveFileDialogXML.ShowDialog() = DialogResult.OK Then
            Dim filename As String = SaveFileDialogXML.FileName
            speichereFassade(filename)
        End If
    End Sub

    Private Sub MenuItemSave1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSave1.Click
        Dim filename As String
        ' A name equal to strUnbenannt plus ".fas" means the facade has never been saved, so a
        ' dialog asks for a name. Otherwise it saves straight to DateiPath joined with Dateiname;
        ' for example "C:\Plans" and "A.fas" give "C:\Plans\A.fas".
        If Dateiname = strUnbenannt & ".fas" Then
            If SaveFileDialogXML.ShowDialog() = DialogResult.OK Then
                filename = SaveFileDialogXML.FileName
                speichereFassade(filename)
            End If
        Else
            filename = DateiPath & "\" & Dateiname
            speichereFassade(filename)
        End If
    End Sub

    Private Sub MenuItemClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemClose.Click
        ' Yes saves first, No goes straight on to closing, and only Cancel keeps the form open.
        Select Case MsgBox(strMsgBoxSave, MsgBoxStyle.YesNoCancel, Me.Text)
            Case MsgBoxResult.Yes
                MenuItemSave1_Click(Nothing, Nothing)
            Case MsgBoxResult.No
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select
        Me.Close()
    End Sub

    Private Sub MenuItemVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemVersion.Click
        ' Reads the version text from the executable in the startup folder; if that file is
        ' missing, GetFileVersionInfo throws an ApplicationException.
        Windows.Forms.MessageBox.Show _
        (GetFileVersionInfo(Application.StartupPath & "\Facademodeler.exe"), "Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub MenuItemSavePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSavePicture.Click
        Dim imgFormat As Imaging.ImageFormat
        If SaveFileDialogPicture.ShowDialog() = DialogResult.OK Then
            Dim filename As String = SaveFileDialogPicture.FileName
            ' FilterIndex is 1-based and follows the order of the dialog's filter list: 1 is BMP
            ' and 2 is PNG.
            Select Case SaveFileDialogPicture.FilterIndex
                Case 1
                    imgFormat = Imaging.ImageFormat.Bmp
                Case 2
                    imgFormat = Imaging.ImageFormat.Png
            End Select
            ' Errors while writing, such as a locked file or a bad path, are shown in a message
            ' box instead of being passed on.
            Try
                PictureBox1.Image.Save(filename, imgFormat)
            Catch ex As Exception
                MessageBox.Show(ex.Message, strMsgBoxError, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub MenuItemHelpContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemHelpContent.Click
        ' LCID is padded to four digits, so 1033 gives the subfolder "1033" and 7 gives "0007". A
        ' .chm file in that folder is preferred, then a .hlp file opened at topic 6993. If neither
        ' exists, a message is shown.
        Dim file As New System.IO.FileInfo(HLPFolder & LCID.ToString("0000") & "\FacadeModeler.chm")
        If file.Exists Then
            Help.ShowHelp(Me, file.FullName)
        Else
            file = New System.IO.FileInfo(HLPFolder & LCID.ToString("0000") & "\FacadeModeler.hlp")
            If file.Exists Then
                Help.ShowHelp(Me, file.FullName, HelpNavigator.Topic, 6993)
            Else
                MsgBox(strMsgBoxHelpnotExists, MsgBoxStyle.Critical, strMsgBoxError)
            End If
        End If
    End Sub

#End Region

#Region "handle PictureBox1"

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp

    End Sub

    ''' <summary>
    ''' The left button hit-tests and changes the selection; the right button only switches add mode
    ''' in field mode.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim index As Integer
        Dim i, j As Integer
        Dim pkt1, pkt2 As New Punkt
        Dim zeilenNr, spaltenNr As Integer
        Dim drwAktElement As New drwElement
        Dim el As New Feld
        Dim liste As New ArrayList
        Dim feldTmp As New Feld
        If e.Button = MouseButtons.Left Then
            ' lege oldElements an
            For i = 0 To drwAktElements.Count - 1
                j = CInt(drwAktElements.Item(i))
                liste.Add(j)
            Next

            ' Suche welches Feld angewählt wurde
            Dim gefunden As Boolean = False
            ' UserCall stays False while the selection and panels are being rebuilt, and it is set
            ' back to True on both exits.
            Me.UserCall = False

            For i = 0 To drwDB.Count - 1
                drwAktElement = CType(drwDB.Item(i), drwElement)

                pkt1 = drwAktElement.Pkt(0)
                pkt2 = drwAktElement.Pkt(2)
                ' A hit needs Pkt(0).x <= X <= Pkt(2).x and Pkt(2).y <= Y <= Pkt(0).y, so Pkt(0)
                ' is the lower-left corner and Pkt(2) the upper-right corner in screen
                ' coordinates. Example: Pkt(0)=(10,80) and Pkt(2)=(50,20) contain a click at
                ' (30,40). The first match in drwDB order wins.
                If pkt1.x <= e.X Then
                    If pkt1.y >= e.Y Then
                        If pkt2.x >= e.X Then
                            If pkt2.y <= e.Y Then
                                index = i
                                gefunden = True
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next
            ' A click outside every rectangle changes neither the selection nor the panels.
            If Not gefunden Then
                Me.UserCall = True
                Exit Sub
            End If
            'Hole Element nummer vom Feld
            j = CInt(drwDB.Item(index).el)
            If ChkFassade Then
                ladePanelFassade()
            End If
            If ChkFeld Then
                ' With add mode on, clicking a field that is already selected removes it unless it
                ' is the only one, and clicking a new field adds it. Example: {3,5} and a click on
                ' 5 give {3}; a further click on 3 keeps {3}.
                If chkSumme = True Then
                    ' entferne alte Selektion wenn vorhanden
                    For i = 0 To drwAktElements.Count - 1
                        If drwAktElements.Item(i) = j Then
                            ' aber nicht die letzte
                            If drwAktElements.Count > 1 Then
                                ' The jump right after RemoveAt stops the loop, so it never runs
                                ' on over the shifted indices or the stale end value.
                                drwAktElements.RemoveAt(i)
                            End If
                            ' gleich raus
                            GoTo ende
                        End If
                    Next
                    ' wenn fertig führe aus
                    drwAktElements.Add(j)
                End If
                'oder entferne alles und dann addiere
ende:           If chkSumme = False Then
                    ' alles raus
                    drwAktElements.Clear()
                    ' kleines Feld dazu
                    drwAktElements.Add(j)
                End If
                ' A single field opens the field panel for that element, and several fields open
                ' the panel for multiple fields.
                If drwAktElements.Count = 1 Then
                    ' 1 Feld wählen
                    j = CInt(drwAktElements.Item(0))
                    ladePanelFeld(j)
                End If
                If drwAktElements.Count > 1 Then
                    ' mehere Feld wählen
                    ladePanelFelder()
                End If
            End If
            If ChkZeile Then
                ' Row mode acts only when add mode is off, and it replaces the selection with
                ' every member of the row that contains j.
                If chkSumme = False Then
                    ' neue Selektion
                    ' alles raus
                    drwAktElements.Clear()
                    ' Ermittle Zeile nummer von feld
                    For i = 0 To FassadeDB.Z.Count - 1
                        For index = 0 To FassadeDB.Z.Item(i).member.count - 1
                            If FassadeDB.Z.Item(i).member.item(index) = j Then
                                GoTo zeileGefunden
                            End If
                        Next
                    Next
' The GoTo leaves both loops with i still holding the index of the row that was found.
zeileGefunden:
                    'zeilenNr: Nummer der Zeile
                    zeilenNr = i
                    ' Lege neue Selektion an
                    For i = 0 To FassadeDB.Z.Item(zeilenNr).member.count - 1
                        j = CType(FassadeDB.Z.Item(zeilenNr).member.item(i), Integer)
                        'fülle neue Felder ein
                        drwAktElements.Add(j)
                    Next
                    'stelle neuem bedienFeld dar
                    ladePanelZeile(zeilenNr)
                End If
            End If
            ' Same steps as row mode, but it uses the column lists in FassadeDB.S and opens the
            ' column panel.
            If ChkSpalte Then
                If chkSumme = False Then
                    ' neue Selektion Spalte
                    ' alles raus
                    drwAktElements.Clear()
                    ' Ermittle spalte nummer von feld
                    For i = 0 To FassadeDB.S.Count - 1
                        For index = 0 To FassadeDB.S.Item(i).member.count - 1
                            If FassadeDB.S.Item(i).member.item(index) = j Then
                                GoTo spalteGefunden
                            End If
                        Next
                    Next
spalteGefunden:
                    spaltenNr = i
                    ' lege neue Selektion an
                    For i = 0 To FassadeDB.S.Item(spaltenNr).member.count - 1
                        j = CInt(FassadeDB.S.Item(spaltenNr).member.item(i))
                        'fülle neue Felder ein
                        drwAktElements.Add(j)
                    Next
                    'stelle neuem bedienFeld dar
                    ladePanelSpalte(spaltenNr)
                End If
            End If
            'Zeichne alle ausgewählte Elemente neu!
            Me.UserCall = True
            redrawAktElements(liste)
            PictureBox1.Refresh()
            Drawing = True
        End If
        If e.Button = MouseButtons.Right Then
            ' rechte Maustaste
            If Me.RadioButtonFeld.Checked Then
                ' In field mode a right click toggles add mode; the checkbox and chkSumme are kept
                ' in step.
                If Me.CheckBoxSumme.Checked Then
                    Me.CheckBoxSumme.Checked = False
                    Me.chkSumme = False
                Else
                    Me.CheckBoxSumme.Checked = True
                    Me.chkSumme = True
                End If
            End If
        End If
    End Sub

    Private Sub PictureBox1_resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Resize

        ' Redraws only when both flags are set, so resizes caused while UserCall is False do not
        ' start a redraw.
        If UserCall And RedrawOnResize Then
            ButtonNeuzeichnen_Click(Nothing, Nothing)
        End If
    End Sub

#End Region

#Region "Get System Properties, rbruchRubrik handling (letzte Änderung war 2006)"

    ' gibt Dec.-Sep. vom System aus
    ' '''''''''ermittelt GetSystemDecimalSep
    ' Problem Manche OS haben als TAUSENDERTRENNZEICHEN einen PUNKT
    ' Problem Manche OS haben als DEZIMALTRENNZEICHEN einen PUNKT
    ' Hier wird dieser Unterschied geprüft
    Public Function GetSystemDecimalSep() As String
        Dim sepString As String
        'Hole DezimalTrenner conversion.val selber dependent
        sepString = FormatNumber(Val("1.00"), 2, TriState.UseDefault, TriState.UseDefault, TriState.True)
        sepString = Mid(sepString, 2, 1)
        Return (sepString)
    End Function

    ' Problem Manche OS haben als TAUSENDERTRENNZEICHEN einen PUNKT
    ' Problem Manche OS haben als DEZIMALTRENNZEICHEN einen PUNKT
    ' Hier wird dieser Unterschied geprüft
    Public Function GetSystemThousandSep() As String
        Dim sepString As String
        'Hole TausenderTrenner
        sepString = FormatNumber(Val("1000.00"), 2, TriState.UseDefault, TriState.UseDefault, TriState.True)
        sepString = Mid(sepString, 2, 1)
        Return (sepString)
    End Function

    ' gibt Währungs-Symbol vom System aus
    Public Function GetSystemCurrency() As String
        Dim sepString As String
        ' Hole Currency
        sepString = FormatCurrency(1, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)

        sepString = Trim(Replace(sepString, "1", ""))

        Return sepString
    End Function

#End Region

#Region "key events: SummeDown, SummeUp, posDecimal, posInteger, chars"

    ''''''''' akzeptiert nur Zahlen und Punkt, Komma  beim Umschalten auf System Komma
    Public Function NumFilter(ByVal eingStr As String)
        ' Dim
        Dim zaehler1, zaehler2 As Integer

        ' A Nothing input becomes an empty string so that the string methods below can run.
        If eingStr = Nothing Then eingStr = ""

        'nur bei Punkt
        If GetSystemDecimalSep = "," Then eingStr = Replace(eingStr, ".", ",")


        'nur bei Komma
        If GetSystemDecimalSep = "." Then eingStr = Replace(eingStr, ",", ".")

        'Doppeltes Komma
        If eingStr = Nothing Then eingStr = ""

        ' Keeps only the first comma by removing the last one until the first and last positions
        ' match. Example: "1,2,3" becomes "1,23". On point systems the commas are already
        ' replaced, so this step finds none.
        zaehler1 = eingStr.IndexOf(",")
        If zaehler1 >= 0 Then
            Do While 1 = 1
                zaehler1 = eingStr.IndexOf(",")
                zaehler2 = eingStr.LastIndexOf(",")
                If zaehler1 = zaehler2 Then Exit Do
                eingStr = eingStr.Remove(zaehler2, 1)
            Loop
        End If

        ' korrigiert falsche Eingabe von "  ,34"   to "0,34"
        If eingStr.StartsWith(",") = True Then
            eingStr = "0" + eingStr
        End If
        Return eingStr
    End Function

    Public Sub SummeDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ButtonOK.KeyDown, ButtonApply.KeyDown, TextBoxEGroesseV.KeyDown, TextBoxEGroesseH.KeyDown, TextBoxTeilungsGroesseH.KeyDown, TextBoxTeilungsGroesseV.KeyDown, TextBoxTeilungRestH.KeyDown, TextBoxTeilungRestV.KeyDown, NumericUpDownEPositionH.KeyDown, NumericUpDownEPositionV.KeyDown
        ' In field mode, holding Ctrl in one of the listed controls turns add mode on, and
        ' releasing it (SummeUp) turns add mode off again. UserCall is cleared while the checkbox
        ' is set, marking the change as coming from code.
        If ChkFeld Then
            If e.KeyCode = Keys.ControlKey Then
                Me.UserCall = False
                Me.CheckBoxSumme.Checked = True
                Me.chkSumme = True
                Me.UserCall = True
            End If
        End If
    End Sub

    Public Sub SummeUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ButtonOK.KeyUp, ButtonApply.KeyUp, TextBoxEGroesseV.KeyUp, TextBoxEGroesseH.KeyUp, TextBoxTeilungsGroesseH.KeyUp, TextBoxTeilungsGroesseV.KeyUp, TextBoxTeilungRestH.KeyUp, TextBoxTeilungRestV.KeyUp, NumericUpDownEPositionH.KeyUp, NumericUpDownEPositionV.KeyUp
        If ChkFeld Then
            If e.KeyCode = Keys.ControlKey Then
                Me.UserCall = False
                Me.CheckBoxSumme.Checked = False
                Me.chkSumme = False
                Me.UserCall = True
            End If
        End If
    End Sub

    Public Sub posDecimal(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxEGroesseV.KeyPress, TextBoxEGroesseH.KeyPress, TextBoxTeilungsGroesseH.KeyPress, TextBoxTeilungsGroesseV.KeyPress, TextBoxTeilungRestH.KeyPress, TextBoxTeilungRestV.KeyPress, TextBoxHPRmin.KeyPress, TextBoxHPRmax.KeyPress, TextBoxFmin.KeyPress, TextBoxTmaxx.KeyPress, TextBoxFmaxx.KeyPress, TextBoxTmaxy.KeyPress, TextBoxFmaxy.KeyPress, TextBoxTminx.KeyPress, TextBoxTminy.KeyPress, TextBoxOffsetx.KeyPress, TextBoxOffsety.KeyPress, TextBoxEGLVerh.KeyPress, TextBoxEGLmax.KeyPress, TextBoxEGLmin.KeyPress, TextBoxVPRmax.KeyPress, TextBoxVPRmin.KeyPress
        ' Dim
        Dim KeyAsc As Integer
        'Sonst: Tastenwert ermitteln
        KeyAsc = Asc(e.KeyChar)  'Eingezogenes Zeichen umwandeln
        ' Allows the digits, "." and "," (NumFilter later maps both to the system separator), and
        ' Backspace. Setting Handled rejects every other character.
        Select Case KeyAsc
            Case 48 To 57    'Ziffern '0' bis '9'  OK
            Case 46, 44    ' Nur Punkt, Komma  
            Case 8    ' Backspace
            Case Else    ' Sonst: Umwandlung ungültig
                e.Handled = True    'Zurückweisung im Textfeld
        End Select
    End Sub

    Public Sub posInteger(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumericUpDownETeilungH.KeyPress, NumericUpDownETeilungV.KeyPress, NumericUpDownEPositionH.KeyPress, NumericUpDownEPositionV.KeyPress, ComboBoxVorlage.KeyPress
        ' Rejects every typed character. KeyPress does not see the arrow keys, so these controls
        ' can still be changed with the arrows or the spin buttons.
        e.Handled = True
    End Sub

    Public Sub chars(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxEX.KeyPress, TextBoxEGL.KeyPress, TextBoxEFL.KeyPress, TextBoxEFR.KeyPress, TextBoxHPR.KeyPress, TextBoxHFU.KeyPress, TextBoxHDS.KeyPress, TextBoxETL.KeyPress, TextBoxET2.KeyPress, TextBoxFGL.KeyPress, TextBoxHZA.KeyPress, TextBoxHFB.KeyPress, TextBoxEPA.KeyPress, TextBoxETR.KeyPress, TextBoxEFS.KeyPress, TextBoxEFK.KeyPress
        Dim KeyAsc As Integer
        'Sonst: Tastenwert ermitteln
        KeyAsc = Asc(e.KeyChar)  'Eingezogenes Zeichen umwandeln
        ' Allows ASCII digits and letters, underscore, hyphen, plus and Backspace. Letters outside
        ' A–Z, such as umlauts, are rejected.
        Select Case KeyAsc
            Case 48 To 57    'Ziffern '0' bis '9'  OK
            Case 65 To 90
            Case 97 To 122
            Case 95, 45, 8      '   _,-, Backspace
            Case 43     '+
            Case Else    ' Sonst: Umwandlung ungültig
                e.Handled = True    'Zurückweisung im Textfeld
        End Select
    End Sub

#End Region

    '''''''''setzt die Sprache anhand der Registry
    '''''''''     Exceptions: RegReadError  in Registry 
    '''''''''     Exceptions: ReadResXError  keine Ressource datei
    Public Sub setzeLanguage()

        'holt Sprache aus der registry
        If b_additionalRegMessagesIsEnabled Then MsgBox("setze Langugage read Reg from CurrentUser")
        ' The per-user setting comes first; only an empty result falls back to the machine-wide
        ' setting.
        language = GetRegistryValueFrom_CurrentUser("Software\Dormebex\Dormerio\" & DormerioVersion & "\Settings", "Language")
        If language = "" Then
            If b_additionalRegMessagesIsEnabled Then MsgBox("setze Langugage read Reg from Local Machine")
            language = GetRegistryValueFrom_LocalMachine("Software\Dormebex\Dormerio\" & DormerioVersion & "\Settings", "Language")
        End If
        ' Lowercasing makes the language code match the form expected by GetLCIDValueFromLanguage
        ' and checkResxFile.
        language = language.ToLower
        'prüft die Ressourcen Datei
        LCID = GetLCIDValueFromLanguage(language)
        ReadResXError = checkResxFile(language)

        ' An empty language or an LCID of 0 or -1 switches to "eng" with LCID 1033. The resource
        ' check runs again only if the first check reported an error.
        If language = "" Or LCID = 0 Or LCID = -1 Then
            MsgBox("Set language to english")
            language = "eng"
            LCID = 1033
            If ReadResXError Then
                ReadResXError = checkResxFile(language)
            End If
        End If
    End Sub

End Class
