''' <summary>
''' Helpers shared with ConnectionTests drive the forms from the test thread. OpenMain answers the
''' modal Setup dialog with a timer, Click runs a button's handler, and MessagesShown counts and
''' closes the message boxes an action raises. The tests here check what Setup passes to the main
''' window, a start with no xml folder, and a port that does not parse.
''' </summary>
<Collection("Forms")>
Public Class StartTests
    ' Opens the main form; its Load opens the real Setup dialog, which a timer fills and confirms.
    Friend Shared Function OpenMain(address As String, port As String, Optional confirm As Boolean = True) As TcpClient
        ' The timer ticks inside the dialog's modal loop, since Show does not return until the
        ' main form's Load, and so the dialog, has finished.
        Dim timer As New Timer With {.Interval = 10}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is Setup Then
                        timer.Stop()
                        f.Controls("TextAddress").Text = address
                        f.Controls("TextPortNo").Text = port
                        Click(f, "ButtonOK")
                        If Not confirm Then
                            ' With a port that does not parse, OK leaves the dialog open; Visible
                            ' records that, and the dialog is then closed by hand so Show can
                            ' return.
                            s_setupStayedOpen = f.Visible
                            f.Close()
                        End If
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        Dim main As New TcpClient()
        main.Show()
        timer.Dispose()
        Return main
    End Function

    ''' <summary>
    ''' Written by the tick handler and read by PortThatIsNotANumberIsNotTaken, which resets it
    ''' first.
    ''' </summary>
    Private Shared s_setupStayedOpen As Boolean

    Friend Shared Sub Click(form As Form, name As String)
        CType(form.Controls(name), Button).PerformClick()
    End Sub

    ' Runs the action, closing each message box that it shows, and returns how many there were.
    Friend Shared Function MessagesShown(action As Action) As Integer
        Dim count As Integer = 0
        Dim timer As New Timer With {.Interval = 10}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    ' Setup is skipped so that it is left to OpenMain's own timer when OpenMain
                    ' runs inside this action; only one form is closed per tick, as closing it
                    ' changes the list being walked.
                    If f.Modal AndAlso Not TypeOf f Is Setup Then
                        count += 1
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return count
    End Function

    Friend Shared Function ListedNames(main As Form) As List(Of String)
        Return CType(main.Controls("ComboBoxList"), ComboBox).Items.Cast(Of String)().Select(Function(s) Path.GetFileName(s)).ToList()
    End Function

    <Fact>
    Public Sub SetupValuesShowInMainWindowAndListHoldsSamples()
        Using main = OpenMain("localhost", "9123")
            Assert.Equal("localhost", main.Controls("TextAddress").Text)
            Assert.Equal("9123", main.Controls("TextPortNo").Text)
            Dim items = ListedNames(main)
            Assert.Contains("sample_sjis.xml", items)
            Assert.Contains("sample_ascii.xml", items)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithNoXmlFolderShowsAMessageAndAnEmptyList()
        Dim start = Environment.CurrentDirectory
        Dim empty = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()))
        ' An empty current directory leaves no xml folder for the form to find.
        Environment.CurrentDirectory = empty.FullName
        Try
            Dim main As TcpClient = Nothing
            Dim shown = MessagesShown(Sub() main = OpenMain("localhost", "9123"))
            Using main
                Assert.Equal(1, shown)
                Assert.True(main.Visible)
                Assert.Empty(ListedNames(main))
            End Using
        Finally
            Environment.CurrentDirectory = start
            empty.Delete()
        End Try
    End Sub

    <Fact>
    Public Sub PortThatIsNotANumberIsNotTaken()
        s_setupStayedOpen = False
        Using main = OpenMain("localhost", "abc", confirm:=False)
            Assert.True(s_setupStayedOpen)
            ' Since OK was refused, the main window keeps the address and port it had before, not
            ' the typed ones.
            Assert.Equal("127.0.0.1", main.Controls("TextAddress").Text)
            Assert.Equal("9000", main.Controls("TextPortNo").Text)
        End Using
    End Sub
End Class
