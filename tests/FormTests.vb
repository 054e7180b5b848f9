Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports Xunit

' Drives Form1 as the program shows it. Every test works in the tool's own folder, so they stay
' in this one class, which runs them one at a time.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' The tool's own folder, where Form1 makes decks and where the packer sits under GibbedTools,
    ''' so every path the tests check is built from it.
    ''' </summary>
    Private ReadOnly app As String = Application.StartupPath
    ''' <summary>
    ''' xUnit makes a new instance of this class for each test, so each test gets a fresh Form1 with
    ''' its default choices, and Dispose runs after each one.
    ''' </summary>
    Private ReadOnly form As New DeckName2013.Form1()

    Public Sub New()
        ' PerformClick clicks only on a shown form.
        form.Show()
    End Sub

    ' Removes what the tests made beside the tool, so that a second run starts clean.
    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        ' "Deck*" also matches the Decks folder that the CompileAll test makes, so one pattern
        ' clears both kinds.
        For Each pattern In {"Deck*", "DATA_DLC*"}
            For Each folder In Directory.GetDirectories(app, pattern)
                Directory.Delete(folder, True)
            Next
        Next
        ' This catches the .WAD files the packer writes beside the tool, such as Deck_026_ST.WAD,
        ' so a later run doesn't find an old archive.
        For Each made In Directory.GetFiles(app, "Deck_*")
            File.Delete(made)
        Next
    End Sub

    ''' <summary>
    ''' Only the form's direct controls are searched by Name; a wrong name gives Nothing, and the
    ''' caller's next call then throws.
    ''' </summary>
    Private Function Find(Of T As Control)(name As String) As T
        Return CType(form.Controls(name), T)
    End Function

    ' Clicks the button, closes the message box that the click shows and returns its text, or
    ' Nothing when no message box was shown.
    Private Function Click(name As String) As String
        Dim message As String = Nothing
        ' A Windows Forms timer ticks on the UI thread, and a modal message box keeps that thread
        ' pumping messages, so the tick can reach the box while PerformClick is still blocked
        ' inside the click.
        Dim timer As New Timer() With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                ' The first open form that isn't Form1 is taken to be the message box.
                For Each open As Form In Application.OpenForms
                    If open IsNot form Then
                        ' The text is read by reflection from the non-public field msgbox_text on
                        ' the shown form's type.
                        message = CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open))
                        open.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Try
            Find(Of Button)(name).PerformClick()
        Finally
            ' Disposing in Finally stops the timer even when the click throws, so it can't close a
            ' form in a later test.
            timer.Dispose()
        End Try
        Return message
    End Function

    <Fact>
    Public Sub CreateLaysOutTheDeckFoldersAndHeaders()
        Find(Of TextBox)("TextBox1").Text = "123"

        Assert.Equal("Directory Created!", Click("Button1"))

        ' No radio button is picked here, so the default ST ends the name.
        Dim deck = app & "\Deck_0123_ST"
        Dim inner = deck & "\DATA_DECKS\DECK_0123_ST"
        For Each folder In {"AI_PERSONALITIES", "DECKS", "ART_ASSETS\ILLUSTRATIONS", "ART_ASSETS\TEXTURES\DECKS",
                            "ART_ASSETS\TEXTURES\PLANESWALKERS", "SPECIALFX\EMITTERS", "SPECIALFX\SPECIALFX", "CARDS", "SOUNDS", "UNLOCKS"}
            Assert.True(Directory.Exists(inner & "\DATA_ALL_PLATFORMS\" & folder), folder)
        Next
        For Each header In {deck & "\@header.xml", deck & "\DATA_DECKS\HEADER.XML", inner & "\HEADER.XML"}
            Assert.Equal({"DATA_DECKS/DECK_0123_ST/DATA_ALL_PLATFORMS/", "DATA_DECKS/DECK_0123_ST/DATA_IPAD/"},
                         XDocument.Load(header).<WAD_HEADER>.<ENTRY>.Select(Function(entry) entry.@source))
        Next
        Dim appinfo = XDocument.Load(inner & "\DATA_ALL_PLATFORMS\APPINFOFILE_DEFAULT.XML").Root
        ' The revision is "1." followed by the padded ID, so "123" becomes "1.0123".
        Assert.Equal("1.0123", appinfo.@Revision)
        Assert.Equal("Data_Decks/Deck_0123_ST", appinfo.<DataPaths>.<DataPath>.Value)
        Assert.Equal("0123", Find(Of TextBox)("TextBox1").Text)
    End Sub

    <Fact>
    Public Sub CreateWithCHPickedEndsTheNameInCH()
        ' Picking RadioButton2 makes CH replace ST in the folder name.
        Find(Of RadioButton)("RadioButton2").Checked = True
        Find(Of TextBox)("TextBox1").Text = "124"

        Click("Button1")

        Assert.True(Directory.Exists(app & "\Deck_0124_CH"))
        Assert.False(Directory.Exists(app & "\Deck_0124_ST"))
    End Sub

    <Fact>
    Public Sub CreateRefusesAnExistingDeckAndLeavesItsFiles()
        ' An existing deck folder is made first, with a file whose content shows whether Create
        ' overwrote it.
        Directory.CreateDirectory(app & "\Deck_0125_ST")
        File.WriteAllText(app & "\Deck_0125_ST\@header.xml", "mine")
        Find(Of TextBox)("TextBox1").Text = "0125"

        Assert.Equal("Directory Exists", Click("Button1"))

        Assert.Equal("mine", File.ReadAllText(app & "\Deck_0125_ST\@header.xml"))
        Assert.False(Directory.Exists(app & "\Deck_0125_ST\DATA_DECKS"))

        ' A second click reads the ID that the first one padded, and pads it no more.
        Find(Of TextBox)("TextBox1").Text = "25"
        ' The first click builds a deck from the padded ID; the second click, reading that ID
        ' back, meets the new folder.
        Click("Button1")
        Assert.Equal("Directory Exists", Click("Button1"))
    End Sub

    <Fact>
    Public Sub CreateWithAnEmptyIdDoesNothing()
        Dim before = Directory.GetDirectories(app).Length

        ' With an empty box, no message box opens and no folder is made.
        Assert.Null(Click("Button1"))

        Assert.Equal(before, Directory.GetDirectories(app).Length)
    End Sub

    <Fact>
    Public Sub IdBoxDropsEveryKeyButDigitsEnterAndBackspace()
        ' OnKeyPress is protected, so it is called by reflection to raise KeyPress and run Form1's
        ' handler; Handled set to True means the key was dropped.
        Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim dropped = Function(key As Char)
                          Dim press As New KeyPressEventArgs(key)
                          onKeyPress.Invoke(Find(Of TextBox)("TextBox1"), {press})
                          Return press.Handled
                      End Function

        Assert.False(dropped("7"c))
        Assert.False(dropped(ChrW(13)))
        Assert.False(dropped(ChrW(8)))
        Assert.True(dropped("a"c))
    End Sub

    <Fact>
    Public Sub CompilePacksACreatedDeckIntoItsWad()
        ' Create pads "26" to "026", and Compile keeps it.
        Find(Of TextBox)("TextBox1").Text = "26"
        Click("Button1")

        ' Nothing is returned when the packer is found, because Compile then shows no message box.
        Assert.Null(Click("Button2"))

        ' The packer runs on its own: wait for a whole archive, with a bound.
        Dim waited = Stopwatch.StartNew()
        Dim wad As ZipArchive = Nothing
        Do Until wad IsNot Nothing
            Try
                wad = ZipFile.OpenRead(app & "\Deck_026_ST.WAD")
            Catch ex As Exception When waited.Elapsed.TotalSeconds < 30
                Threading.Thread.Sleep(200)
            End Try
        Loop
        ' Disposing the archive releases the file so Dispose can delete it.
        Using wad
            Dim names = wad.Entries.Select(Function(entry) entry.FullName).ToList()
            Assert.Contains("@header.xml", names)
            Assert.Contains("DATA_DECKS/HEADER.XML", names)
            Assert.Contains("DATA_DECKS/DECK_026_ST/HEADER.XML", names)
            Assert.Contains("DATA_DECKS/DECK_026_ST/DATA_ALL_PLATFORMS/APPINFOFILE_DEFAULT.XML", names)
        End Using
    End Sub

    <Fact>
    Public Sub CompileWithNoPackerShowsTheMessage()
        ' Moving the tool folder aside makes the packer missing, and Finally puts it back so later
        ' tests still find it.
        Directory.Move(app & "\GibbedTools", app & "\GibbedTools.away")
        Try
            Find(Of TextBox)("TextBox1").Text = "127"

            Assert.EndsWith(">  Gibbed.Duels.Pack.exe", Click("Button2"))
        Finally
            Directory.Move(app & "\GibbedTools.away", app & "\GibbedTools")
        End Try
    End Sub

    <Fact>
    Public Sub CompileAllWritesOnePackerLineForEachDeckAndDlcFolder()
        ' Decks also starts with "Deck" but gets no packer line, which the expected list below
        ' shows.
        For Each folder In {"Deck_0128_CH", "DATA_DLC_01", "Decks"}
            Directory.CreateDirectory(app & "\" & folder)
        Next

        ' Starting the batch file needs the Windows command shell, which Mono refuses once the
        ' file is written.
        Assert.Throws(Of ComponentModel.Win32Exception)(Sub() Find(Of Button)("Button3").PerformClick())

        Dim lines = File.ReadAllLines(app & "\CompileAll.bat")
        ' Dispose doesn't remove the batch file, so it is deleted here.
        File.Delete(app & "\CompileAll.bat")
        Dim packer = """" & app & "\GibbedTools\bin\Gibbed.Duels.Pack.exe"" -c "
        Assert.Equal({packer & """" & app & "\DATA_DLC_01"" """ & app & "\DATA_DLC_01.WAD""",
                      packer & """" & app & "\Deck_0128_CH"" """ & app & "\Deck_0128_CH.WAD"""},
                     lines.Take(lines.Length - 2).OrderBy(Function(line) line, StringComparer.Ordinal))
        Assert.Equal({"pause", "Del CompileAll.bat"}, lines.Skip(lines.Length - 2))
    End Sub
End Class
