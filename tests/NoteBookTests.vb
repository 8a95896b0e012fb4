''' <summary>
''' Runs every test on a single background thread, which takes work from a blocking queue.
''' OnOneThread queues a test, waits for the Done signal, then rethrows any failure the thread
''' recorded. The tests check three things: that a closed form's note, font and size come back in a
''' new form; that reset settings give the designer's defaults; and that running the application
''' saves the note at exit.
''' </summary>
Public Class NoteBookTests
    ' My.Application is one per thread, and My.Settings hooks the Shutdown of the first thread's one: all tests use one thread, as the program does.
    Private Shared ReadOnly Work As New Collections.Concurrent.BlockingCollection(Of Action)
    ''' <summary>
    ''' The signal is set once per finished test, so each call waits for exactly its own test.
    ''' </summary>
    Private Shared ReadOnly Done As New Threading.AutoResetEvent(False)
    ''' <summary>
    ''' Written on the worker thread and read by the caller only after Done fires.
    ''' </summary>
    Private Shared Failure As Exception

    Shared Sub New()
        Dim t As New Threading.Thread(
            Sub()
                ' Catches exceptions raised inside the message loop, such as from the timer's
                ' Tick, which would otherwise not reach the Catch.
                AddHandler Application.ThreadException, Sub(o, e) Failure = e.Exception
                For Each test In Work.GetConsumingEnumerable()
                    Try
                        test()
                    Catch ex As Exception
                        Failure = ex
                    End Try
                    ' The signal is set whether the test passed or failed, so a failing test does
                    ' not leave the caller waiting.
                    Done.Set()
                Next
            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Shared Sub OnOneThread(test As Action)
        Failure = Nothing
        Work.Add(test)
        Done.WaitOne()
        If Failure IsNot Nothing Then Throw New Exception("failed", Failure)
    End Sub

    <Fact>
    Sub NoteFontAndSizeAreKept()
        OnOneThread(
            Sub()
                Dim f As New Form1
                f.Show()
                f.TextBox1.Text = "a note"
                f.TextBox1.Font = New Font("DejaVu Serif", 14, FontStyle.Bold Or FontStyle.Italic)
                f.Size = New Size(500, 300)
                ' Closing raises FormClosing, which writes the settings in memory.
                f.Close()
                Assert.Equal("a note", Global.My.MySettings.Default.TextDocumentsWrittenInObnolioNoteBook)
                Dim g As New Form1
                g.Show()
                Assert.Equal("a note", g.TextBox1.Text)
                ' Font equality compares name, size and style, so it holds only because 14
                ' survives the integer conversion.
                Assert.Equal(f.TextBox1.Font, g.TextBox1.Font)
                Assert.Equal(New Size(500, 300), g.Size)
                g.Close()
            End Sub)
    End Sub

    <Fact>
    Sub FirstStartOpensWithDefaults()
        OnOneThread(
            Sub()
                Global.My.MySettings.Default.Reset()
                ' This form is never shown, so Load never runs, and it keeps the designer's font
                ' and size for comparison.
                Dim designed As New Form1
                Dim f As New Form1
                f.Show()
                Assert.Equal("", f.TextBox1.Text)
                Assert.Equal(designed.TextBox1.Font, f.TextBox1.Font)
                Assert.Equal(designed.Size, f.Size)
                f.Close()
            End Sub)
    End Sub

    <Fact>
    Sub RunStartsTheNoteBookAndSavesAtExit()
        OnOneThread(
            Sub()
                Dim note = Guid.NewGuid().ToString()
                Dim closer As New Timer With {.Interval = 200}
                AddHandler closer.Tick,
                    Sub()
                        closer.Stop()
                        Global.My.MyProject.Forms.Form1.TextBox1.Text = note
                        Global.My.MyProject.Forms.Form1.Close()
                    End Sub
                closer.Start()
                ' Run blocks until the timer closes the main form, and then application shutdown
                ' saves the settings.
                Global.My.MyProject.Application.Run(New String() {})
                ' Reload rereads the stored values, proving the note was saved and not only held
                ' in memory.
                Global.My.MySettings.Default.Reload()
                Assert.Equal(note, Global.My.MySettings.Default.TextDocumentsWrittenInObnolioNoteBook)
            End Sub)
    End Sub
End Class
