' The jobs of frmMain, through the form as My.Application makes it, against readers folders that
' each test makes. EZApi's state is shared, so these tests stay in one class and run one at a time.
Public Class FrmMainTests
    Implements IDisposable

    Private ReadOnly readers As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ' Makes the main form the way the program's start does.
    Private Class Program
        Inherits Global.mykadpro_demo.My.MyApplication

        Public Shared Function MainWindow() As mykadpro_demo.frmMain
            Dim app As New Program()
            app.OnCreateMainForm()
            app.MainForm.Show()
            Return app.MainForm
        End Function
    End Class

    Public Sub New()
        Environment.SetEnvironmentVariable("EZAPI_READERS", readers)
        ' A read that fails after authenticating leaves the card authenticated, as the form means.
        EZApi.IsAuthenticated = False
        ' Each control must be touched only on the form's own thread.
        Control.CheckForIllegalCrossThreadCalls = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(readers) Then Directory.Delete(readers, True)
    End Sub

    ' A reader; the card in it holds data.txt when fields are given, and photo.jpg when photoColor is.
    Private Sub AddReader(name As String, Optional fields As String() = Nothing, Optional photoColor As Color = Nothing)
        Dim reader As String = Directory.CreateDirectory(Path.Combine(readers, name)).FullName
        If fields IsNot Nothing Then File.WriteAllLines(Path.Combine(reader, "data.txt"), fields)
        If photoColor <> Nothing Then
            Using photo As New Bitmap(10, 13)
                Using g As Graphics = Graphics.FromImage(photo)
                    g.Clear(photoColor)
                End Using
                photo.Save(Path.Combine(reader, "photo.jpg"), Imaging.ImageFormat.Jpeg)
            End Using
        End If
    End Sub

    ' Presses Read with the reader chosen, as many times in a row as asked, waits for the worker
    ' thread's last line while the form handles its messages, and returns the result list without
    ' its time stamps.
    Private Shared Function Read(form As mykadpro_demo.frmMain, reader As String, lastLine As String, Optional presses As Integer = 1) As String()
        form.cboReadername.SelectedItem = reader
        form.lstResult.Items.Clear()
        For press = 1 To presses
            form.btnRead.PerformClick()
        Next
        SpinWait.SpinUntil(Function()
                               Application.DoEvents()
                               Return form.btnRead.Enabled AndAlso form.lstResult.Items.Count > 0 AndAlso
                                   CStr(form.lstResult.Items(form.lstResult.Items.Count - 1)).Contains(lastLine)
                           End Function, 10000)
        Return Results(form)
    End Function

    Private Shared Function Results(form As mykadpro_demo.frmMain) As String()
        Return form.lstResult.Items.Cast(Of String)().Select(Function(line) line.Substring(line.IndexOf(": ") + 2)).ToArray()
    End Function

    Private Shared Function Card(name As String) As String()
        Return Enumerable.Range(1, 15).Select(Function(field) $"Field {field}: {name}").ToArray()
    End Function

    <Fact>
    Public Sub StartOpensTheMainWindowWithEveryReaderListed()
        AddReader("Reader A", Card("A"), Color.Red)
        AddReader("Reader B")
        Using form = Program.MainWindow()
            Assert.Equal("MyKad Pro Demonstration Tool", form.Text)
            Assert.NotNull(form.Icon)
            Assert.True(form.btnRead.Visible)
            Assert.Equal({"Reader A", "Reader B"}, form.cboReadername.Items.Cast(Of String)().OrderBy(Function(name) name))
            Assert.Empty(form.lstResult.Items)
        End Using
    End Sub

    <Fact>
    Public Sub ListReadersReportsAMissingServiceAndAnEmptyOne()
        Environment.SetEnvironmentVariable("EZAPI_READERS", Nothing)
        Using form = Program.MainWindow()
            Assert.Equal({"No RFID reader attached."}, Results(form))
        End Using
        Environment.SetEnvironmentVariable("EZAPI_READERS", readers)
        Directory.CreateDirectory(readers)
        Using form = Program.MainWindow()
            Assert.Equal({"Smart card does not exist."}, Results(form))
            Assert.Empty(form.cboReadername.Items)
        End Using
    End Sub

    <Fact>
    Public Sub ReadListsEachCardsFieldsAndShowsItsPhoto()
        AddReader("Reader A", Card("A"), Color.Red)
        AddReader("Reader B", Card("B"), Color.Blue)
        Using form = Program.MainWindow()
            For Each name In {"A", "B"}
                Dim expected = {"Authenticating MyKad. "}.Concat(Card(name)).Concat({"Reading photo.", "Read successful."})
                Assert.Equal(expected, Read(form, "Reader " & name, "Read successful."))
                ' Read pressed twice at once reads the card once.
                Assert.Equal(expected, Read(form, "Reader " & name, "Read successful.", 2))
                Dim photo = CType(form.picMYKAD.Image, Bitmap).GetPixel(5, 6)
                Assert.True(If(name = "A", photo.R > 200 AndAlso photo.B < 50, photo.B > 200 AndAlso photo.R < 50))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ReadFailuresShowInTheResultList()
        AddReader("No card")
        AddReader("Not a MyKad")
        File.WriteAllText(Path.Combine(readers, "Not a MyKad", "serial.txt"), "1")
        AddReader("No photo", Card("C"))
        Using form = Program.MainWindow()
            Assert.Equal({"No RFID Reader Selected. "}, Read(form, Nothing, "Selected."))
            Assert.StartsWith("Open Smart Card Reader Error.", Read(form, "No card", "attached.").Single())
            Assert.Equal({"Authenticating MyKad. ", "Authentication failed."}, Read(form, "Not a MyKad", "failed."))
            Assert.StartsWith("Erorr in thread process: ", Read(form, "No photo", "Erorr").Last())
        End Using
    End Sub

    <Fact>
    Public Sub ResizeKeepsTheListsBesideThePhoto()
        Using form = Program.MainWindow()
            form.Width = 800
            Assert.Equal(800 - (form.picMYKAD.Width + 50), form.lstResult.Width)
            Assert.Equal(form.lstResult.Width, form.cboReadername.Width)
        End Using
    End Sub
End Class
