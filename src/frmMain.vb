Imports System.IO
Imports System.Threading
Public Class frmMain

    'Buffer for storing photo.
    Dim ms As New MemoryStream

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Errors are swallowed so the form still opens, with an empty reader list.
        Try
            'Load reader list here.
            Call LoadReaderList()
            Call PageLayout()
        Catch
        End Try
    End Sub

    Private Sub PageLayout()
        ' This leaves room for the photo plus a 50 px gap. For example, a width of 600 with a 100
        ' px photo gives 450.
        lstResult.Width = Me.Width - (picMYKAD.Width + 50)
        cboReadername.Width = lstResult.Width
    End Sub

    Private Sub LoadReaderList()
        'Initialize all available readers that is connected
        'to your machine (PC) into combo box.

        Dim hResult As Integer = 0
        ' The list starts empty, with an upper bound of -1, so the loop below adds nothing if no
        ' names are filled in.
        Dim readerList(-1)() As Char
        hResult = EZApi.GetReaderList(readerList)
        If hResult = -2146435043 Then
            Call AddToResultList("No RFID reader attached.")
            Exit Sub
        ElseIf hResult = -2146435026 Then
            Call AddToResultList("Smart card does not exist.")
            Exit Sub
        ElseIf hResult <> 0 Then
            Call AddToResultList("Error obtain reader name.")
            Exit Sub
        End If

        For index As Integer = 0 To readerList.GetUpperBound(0)
            cboReadername.Items.Add(New String(readerList(index)))
        Next
    End Sub

    Private Sub AddToResultList(ByVal msg As String)
        Dim systemDate As String = Now.ToString()
        Dim output As String = systemDate & ": " & msg
        Call OnFormThread(New Action(Sub() lstResult.Items.Add(output)))
    End Sub

    ' Called from DemoJob's thread, runs a step on the form's thread, which owns the controls.
    ' Once the form is closed no thread owns them, and the step runs where it is.
    Private Function OnFormThread(ByVal job As [Delegate]) As Object
        If InvokeRequired AndAlso IsHandleCreated Then Return Invoke(job)
        Return job.DynamicInvoke()
    End Function

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Try
            Dim demo As New System.Threading.Thread(AddressOf DemoJob)
            demo.Start()
            ' Read stays off until DemoJob ends, so one read runs at a time.
            btnRead.Enabled = False
            System.Threading.Thread.Sleep(0)
        Catch ex As Exception
            Call AddToResultList("Erorr in thread process: " & ex.ToString())
        End Try
        
    End Sub

    Private Sub DemoJob()
        'Clear the result list.
        Call OnFormThread(New Action(AddressOf lstResult.Items.Clear))
        Try
            If OnFormThread(New Func(Of String)(Function() cboReadername.Text)).Length = 0 Then
                Call AddToResultList("No RFID Reader Selected. ")
                Exit Sub
            End If

            'Open a smart card reader
            'so that we can obtain access to it.
            Dim readerName As String = OnFormThread(New Func(Of Object)(Function() cboReadername.SelectedItem))
            Dim hResult As Boolean = EZApi.OpenSmartCardReader(readerName)
            If hResult = False Then
                Call AddToResultList("Open Smart Card Reader Error. May be it failed because wrong RFID Reader selected or no RFID reader attached.")
                Exit Sub
            End If

            'Start the demonstration.
            Call AddToResultList("Authenticating MyKad. ")

            'Authenticate the MyKad.
            hResult = EZApi.AuthenticateMyKad()
            If hResult = False Then
                Call AddToResultList("Authentication failed.")
                Exit Sub
            End If

            'If authentication success,
            'then we can start our reading process.
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList(EZApi.GetMyKadData("Untuk Kakitangan Kerajaan"))
            Call AddToResultList("Reading photo.")
            ' A new stream is used for each read so the bytes of an earlier photo are not mixed
            ' in. The field keeps it open, because an image made by Image.FromStream needs its
            ' stream for as long as it lives; the earlier photo is disposed when it is replaced,
            ' which lets go of its stream.
            ms = New MemoryStream
            Call EZApi.GetPhoto(ms)
            Dim photo As Image = Image.FromStream(ms)
            Call OnFormThread(New Action(Sub()
                                             If picMYKAD.Image IsNot Nothing Then picMYKAD.Image.Dispose()
                                             picMYKAD.Image = photo
                                         End Sub))
            Call AddToResultList("Read successful.")
            ' Only a successful read resets this, so the next press must authenticate again.
            EZApi.IsAuthenticated = False
            Exit Sub
        Catch ex As Exception
            Call AddToResultList("Erorr in thread process: " & ex.Message)
            Exit Sub
        Finally
            Call OnFormThread(New Action(Sub() btnRead.Enabled = True))
        End Try

    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        Call PageLayout()
    End Sub
End Class
