''' <summary>
''' Builds the folder and XML skeleton for a numbered deck next to the executable, and packs such
''' folders into WAD files with an external packer under GibbedTools\bin. Button1 and Button2 build
''' the same folder name, Deck_&lt;ID&gt;_&lt;checked radio text&gt;, from TextBox1. Both apply the
''' same one-zero padding and share the padded field, so an ID is padded only once. Button1 creates
''' the tree and fills it through writehxml and writeappinfo, while Button2 packs one folder, so
''' Button1's folder must exist first. Button3 packs every matching folder at once through a
''' generated batch file.
''' </summary>
Public Class Form1

    ' The ID that the last padding wrote back into the box, so a later click does not pad it again.
    Private padded As String

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' VB compares Nothing as an empty string, so a click with an empty box does nothing.
        If TextBox1.Text = Nothing Then
        Else
            'Creates the Deck Directory and the Files needed
            Dim app As String = Application.StartupPath
            Dim decktype As String
            Dim defaultdeck As String
            Dim deckwxml As String

            ' The label of whichever radio button is checked goes into the folder name as it
            ' stands.
            If RadioButton1.Checked Then
                decktype = RadioButton1.Text
            Else
                decktype = RadioButton2.Text
            End If
            ' Adds one leading zero and writes it back into the box, so "123" becomes "0123" and
            ' the padded text is what later steps read. A shorter ID gets only one zero: "7"
            ' becomes "07", and a later click leaves "07" as it is.
            If TextBox1.Text.Length < 4 And TextBox1.Text <> padded Then
                TextBox1.Text = "0" & TextBox1.Text
                padded = TextBox1.Text
            End If

            ' With ID "0123" the folder becomes Deck_0123_ followed by the radio text, directly
            ' under the startup path.
            defaultdeck = "Deck_" & TextBox1.Text & "_" & decktype
            deckwxml = app + "\" + defaultdeck


            ' An existing folder stops the whole step, so no file of an earlier deck is
            ' overwritten.
            If IO.Directory.Exists(deckwxml) Then
                MsgBox("Directory Exists", MsgBoxStyle.Exclamation, "Error...")
            Else
                Button1.Enabled = False
                Button2.Enabled = False
                IO.Directory.CreateDirectory(deckwxml)
                ' The same WAD header is written at three levels: @header.xml at the root, and
                ' HEADER.XML both in DATA_DECKS and in the upper-cased deck folder.
                writehxml(deckwxml + "\@header.xml", defaultdeck)
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS")
                writehxml(deckwxml + "\DATA_DECKS\HEADER.XML", defaultdeck)
                ' This folder name is upper-cased to match the source paths that writehxml writes,
                ' such as DATA_DECKS/DECK_0123_.../.
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper)
                writehxml(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\HEADER.XML", defaultdeck)
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS")
                ' This call comes after DATA_ALL_PLATFORMS is created because StreamWriter needs
                ' the folder to exist already.
                writeappinfo(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\APPINFOFILE_DEFAULT.XML", defaultdeck)
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\AI_PERSONALITIES")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\DECKS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\ART_ASSETS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\ART_ASSETS\ILLUSTRATIONS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\ART_ASSETS\TEXTURES")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\ART_ASSETS\TEXTURES\DECKS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\ART_ASSETS\TEXTURES\PLANESWALKERS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\SPECIALFX")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\SPECIALFX\EMITTERS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\SPECIALFX\SPECIALFX")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\CARDS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\SOUNDS")
                IO.Directory.CreateDirectory(deckwxml + "\DATA_DECKS\" & defaultdeck.ToUpper + "\DATA_ALL_PLATFORMS\UNLOCKS")
                Button1.Enabled = True
                Button2.Enabled = True
                MsgBox("Directory Created!", MsgBoxStyle.OkOnly, "Successful!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a WAD_HEADER with two entries under the upper-cased deck name: DATA_ALL_PLATFORMS
    ''' with order 3 and DATA_IPAD with order 4. Only the first of those folders is created by
    ''' Button1. The returned 0 carries no meaning, and the callers ignore it.
    ''' </summary>
    Function writehxml(pathname As String, deckname As String)
        ' Opening a StreamWriter with only a path replaces any file already there.
        Dim x As New IO.StreamWriter(pathname)
        x.WriteLine("<?xml version=" & """1.0""" & "?>")
        x.WriteLine("")
        x.WriteLine("<WAD_HEADER>")
        x.WriteLine("     <ENTRY platform=" & """ALL""" & " source=" & """DATA_DECKS/" & deckname.ToUpper & "/DATA_ALL_PLATFORMS/""" & " alias=" & """Content""" & " order=" & """3" & """" & "/>")
        x.WriteLine("     <ENTRY platform=" & """IPAD""" & " source=" & """DATA_DECKS/" & deckname.ToUpper & "/DATA_IPAD/""" & " alias=" & """Content""" & " order=" & """4" & """" & "/>")
        x.WriteLine("</WAD_HEADER>")
        x.Close()
        Return 0
    End Function

    ''' <summary>
    ''' Reads TextBox1 directly rather than taking a parameter, so the revision is "1." plus the
    ''' padded ID, for example 1.0123. The data path keeps the deck name's original case, unlike the
    ''' header paths.
    ''' </summary>
    Function writeappinfo(pathname As String, deckname As String)
        Dim x As New IO.StreamWriter(pathname)
        x.WriteLine("<?xml version=" & """1.0""" & "?>")
        x.WriteLine("<ApplicationInfo Revision=" & """1." & TextBox1.Text & """" & ">")
        x.WriteLine("  <DataPaths>")
        x.WriteLine("    <DataPath Priority=" & """5""" & ">Data_Decks/" & deckname & "</DataPath>")
        x.WriteLine("  </DataPaths>")
        x.WriteLine("  <TexturePaths />")
        x.WriteLine("  <MaterialPaths />")
        x.WriteLine("</ApplicationInfo>")
        x.Close()
        Return 0
    End Function

    Private Sub TextBox1_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Only Enter, Backspace and digits get through; setting Handled swallows any other key.
        If Not (e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ControlChars.Back OrElse IsNumeric(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If TextBox1.Text = Nothing Then
        Else
            Dim packerfolder As String = "\GibbedTools\bin"
            Dim app As String = Application.StartupPath
            Dim decktype As String
            Dim defaultdeck As String
            If RadioButton1.Checked Then
                decktype = RadioButton1.Text
            Else
                decktype = RadioButton2.Text
            End If

            ' This shares padded with Button1, so an ID that Button1 already padded, such as "07",
            ' is not padded again here.
            If TextBox1.Text.Length < 4 And TextBox1.Text <> padded Then
                TextBox1.Text = "0" & TextBox1.Text
                padded = TextBox1.Text
            End If

            defaultdeck = "Deck_" & TextBox1.Text & "_" & decktype

            Dim MyPSI As New ProcessStartInfo()
            MyPSI.FileName = app & packerfolder & "\Gibbed.Duels.Pack.exe"
            ' The arguments are -c, the deck folder and a WAD path beside it, each in quotes so
            ' spaces survive: "<app>\Deck_0123_<type>" "<app>\Deck_0123_<type>.WAD".
            MyPSI.Arguments = "-c " & """" & app + "\" & defaultdeck + """" & " " & """" & app & "\" & defaultdeck & ".WAD" & """"
            MyPSI.WindowStyle = ProcessWindowStyle.Normal
            Try
                ' The packer is started but not waited on, so this click returns before the WAD
                ' exists. A failure to start shows the exception message.
                Process.Start(MyPSI)
            Catch ex As Exception
                MsgBox(ex.Message + ">  " + "Gibbed.Duels.Pack.exe")
            End Try
        End If

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim app As String = Application.StartupPath
        Dim packerfolder As String = "\GibbedTools\bin"
        Dim dir As New System.IO.DirectoryInfo(app)
        ' Only the direct subfolders of the startup path are scanned.
        Dim FD As System.IO.DirectoryInfo() = dir.GetDirectories
        Dim foundDirectory As System.IO.DirectoryInfo
        TextBox2.Clear()
        For Each foundDirectory In FD
            ' The match ignores case, so both Button1's Deck_ folders and any folder containing
            ' DATA_DLC in its name are packed.
            If foundDirectory.Name.ToUpper.Contains("DATA_DLC") Or foundDirectory.Name.ToUpper.Contains("DECK_") Then
                ' Each match adds one packer command in the same form Button2 uses, so TextBox2
                ' shows the batch as it is built.
                TextBox2.Text &= """" & app & packerfolder & "\Gibbed.Duels.Pack.exe" & """" & " -c " & """" & app + "\" & foundDirectory.Name & """" & " " & """" & app & "\" & foundDirectory.Name & ".WAD" & """" & vbCrLf
            End If
        Next
        ' The batch pauses so its output can be read, then ends with a command that deletes
        ' CompileAll.bat.
        TextBox2.Text &= "pause" & vbCrLf & "Del CompileAll.bat"
        ' WriteAllText replaces any CompileAll.bat left from an earlier run before the batch is
        ' started.
        IO.File.WriteAllText(app & "\CompileAll.bat", TextBox2.Text)
        Process.Start(app & "\CompileAll.bat")
    End Sub
End Class
