' The run-time classes of the objects that module CodeAlg declares. Each one is the WinForms control
' (or value) itself and answers the handlers through Props in the program's own terms: "Да"/"Нет"
' for yes and no, numbers as text. Created is raised once by the start, after the design is laid out.

Public Class runF
    Inherits Form
    Public Shadows Event Created As EventHandler
    Public Event DoubleClickTray As EventHandler
    Public ReadOnly MyObj As Object = Me
    Public ReadOnly Props As New FormProps(Me)
    ''' <summary>The tray icon that Props.Showintray turns on and off.</summary>
    Public ReadOnly Tray As New NotifyIcon

    Public Sub New()
        AddHandler Tray.DoubleClick, Sub(sender, e) RaiseEvent DoubleClickTray(Me, e)
    End Sub

    Public Sub RaiseCreated()
        RaiseEvent Created(Me, EventArgs.Empty)
    End Sub

    Public Class FormProps
        Private ReadOnly f As runF
        ''' <summary>"Да" when closing this window ends the program.</summary>
        Public Mainform As String = "Нет"
        ''' <summary>"Да" when a close is cancelled.</summary>
        Public Forbidclose As String = "Нет"

        Public Sub New(form As runF)
            f = form
        End Sub

        Public WriteOnly Property Width As Integer
            Set(value As Integer)
                f.Width = value
            End Set
        End Property

        Public WriteOnly Property Height As Integer
            Set(value As Integer)
                f.Height = value
            End Set
        End Property

        ''' <summary>A file path relative to the program's folder, such as "data\pic3.ico".</summary>
        Public WriteOnly Property Icon As String
            Set(value As String)
                f.Icon = New Icon(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, value.Replace("\"c, IO.Path.DirectorySeparatorChar)))
                f.Tray.Icon = f.Icon
            End Set
        End Property

        ''' <summary>The tray icon, with the window's icon and context menu.</summary>
        Public WriteOnly Property Showintray As String
            Set(value As String)
                f.Tray.Icon = f.Icon
                f.Tray.Text = f.Text
                f.Tray.ContextMenuStrip = f.ContextMenuStrip
                f.Tray.Visible = DaOrNet(value)
            End Set
        End Property

        Public Sub Minimizetotray()
            f.Hide()
        End Sub

        Public Sub Maximizefromtray()
            f.Show()
            f.WindowState = FormWindowState.Normal
            f.Activate()
        End Sub

        ''' <summary>On the scale of the slider Окно2.Бегунок1 and the registry value "trans", 10 to
        ''' 100; "" (nothing saved yet) leaves the opacity as it is.</summary>
        Public WriteOnly Property Opacity As String
            Set(value As String)
                If value <> "" Then f.Opacity = CDbl(value) / 100
            End Set
        End Property

        Public WriteOnly Property Visible As String
            Set(value As String)
                f.Visible = DaOrNet(value)
            End Set
        End Property
    End Class
End Class

Public Class runLb
    Inherits Label
    Public Shadows Event Created As EventHandler
    Public ReadOnly MyObj As Object = Me

    Public ReadOnly Property Props As runLb
        Get
            Return Me
        End Get
    End Property

    Public Sub RaiseCreated()
        RaiseEvent Created(Me, EventArgs.Empty)
    End Sub
End Class

Public Class runB
    Inherits Button
    Public Shadows Event Created As EventHandler
    Public ReadOnly MyObj As Object = Me

    Public Sub RaiseCreated()
        RaiseEvent Created(Me, EventArgs.Empty)
    End Sub
End Class

Public Class runPb
    Inherits PictureBox
    Public ReadOnly MyObj As Object = Me
End Class

Public Class runCB
    Inherits CheckBox
    Public Shadows Event Created As EventHandler
    Public ReadOnly MyObj As Object = Me
    Public ReadOnly Props As New CheckProps(Me)

    Public Sub RaiseCreated()
        RaiseEvent Created(Me, EventArgs.Empty)
    End Sub

    Public Class CheckProps
        Private ReadOnly c As CheckBox

        Public Sub New(box As CheckBox)
            c = box
        End Sub

        Public Property Checked As String
            Get
                Return If(c.Checked, "Да", "Нет")
            End Get
            Set(value As String)
                c.Checked = DaOrNet(value)
            End Set
        End Property
    End Class
End Class

Public Class runTb
    Inherits TrackBar
    Public Shadows Event Created As EventHandler
    Public ReadOnly MyObj As Object = Me
    Public ReadOnly Props As New TrackProps(Me)

    Public Sub RaiseCreated()
        RaiseEvent Created(Me, EventArgs.Empty)
    End Sub

    Public Class TrackProps
        Private ReadOnly t As TrackBar

        Public Sub New(bar As TrackBar)
            t = bar
        End Sub

        ''' <summary>"" (nothing saved yet) leaves the slider where it is.</summary>
        Public Property Value As String
            Get
                Return CStr(t.Value)
            End Get
            Set(value As String)
                If value <> "" Then t.Value = CInt(value)
            End Set
        End Property
    End Class
End Class

Public Class runC
    Inherits ComboBox
    Public ReadOnly Props As New ListProps(Me)

    Public Class ListProps
        Private ReadOnly c As ComboBox

        Public Sub New(box As ComboBox)
            c = box
        End Sub

        ''' <summary>An item that is not in the list leaves the selection as it is.</summary>
        Public Property Selecteditem As String
            Get
                Return Convert.ToString(c.SelectedItem)
            End Get
            Set(value As String)
                c.SelectedItem = value
            End Set
        End Property

        Public WriteOnly Property Enabled As String
            Set(value As String)
                c.Enabled = DaOrNet(value)
            End Set
        End Property
    End Class
End Class

''' <summary>A value held in memory.</summary>
Public Class runM
    Public Value As String = ""

    Public ReadOnly Property Props As runM
        Get
            Return Me
        End Get
    End Property
End Class

Public Class runTm
    Inherits Timer
    Public ReadOnly MyObj As Object = Me
    Public ReadOnly Props As New TimerProps(Me)

    Public Class TimerProps
        Private ReadOnly t As Timer
        ''' <summary>How many times the timer has ticked.</summary>
        Public IntervalCount As Integer

        Public Sub New(timer As Timer)
            t = timer
        End Sub

        ''' <summary>Milliseconds, as text.</summary>
        Public WriteOnly Property Interval As String
            Set(value As String)
                t.Interval = CInt(value)
            End Set
        End Property

        Public Sub Start()
            t.Start()
        End Sub

        Public Sub [Stop]()
            t.Stop()
        End Sub
    End Class
End Class

''' <summary>A context menu: CnMn holds its items.</summary>
Public Class runCM
    Public ReadOnly CnMn As New ContextMenuStrip
End Class

Public Class runMMs
    Inherits ToolStripMenuItem
    Public Shadows Event Created As EventHandler
    Public ReadOnly MyObj As Object = Me

    Public Sub RaiseCreated()
        RaiseEvent Created(Me, EventArgs.Empty)
    End Sub
End Class

Public Class runW
    Inherits WebBrowser
    Public ReadOnly MyObj As Object = Me
    Public ReadOnly Props As New BrowserProps(Me)
    ''' <summary>The last link that the status text showed.</summary>
    Public lastLink As String

    Public Class BrowserProps
        Private ReadOnly w As WebBrowser

        Public Sub New(browser As WebBrowser)
            w = browser
        End Sub

        ''' <summary>Navigates there.</summary>
        Public WriteOnly Property Url As String
            Set(value As String)
                w.Navigate(value)
            End Set
        End Property

        ''' <summary>The loaded page's text.</summary>
        Public ReadOnly Property Documenttext As String
            Get
                Return w.DocumentText
            End Get
        End Property

        ''' <summary>Whether the browser may navigate (a WebBrowser's own Enabled cannot be set).</summary>
        Public WriteOnly Property Enabled As String
            Set(value As String)
                w.AllowNavigation = DaOrNet(value)
            End Set
        End Property
    End Class
End Class

''' <summary>The useful objects: the registry, text functions, the message box, and others that the
''' program only creates.</summary>
Public Class PoleznieObj
    ''' <summary>The name tells the useful objects apart only for the reader; all answer the same
    ''' members.</summary>
    Public Sub New(name As String)
    End Sub

    Public ReadOnly Property Props As PoleznieObj
        Get
            Return Me
        End Get
    End Property

    ''' <summary>A registry value: the last part of the path is the value's name, the rest its key.
    ''' A missing value reads as "".</summary>
    Public Property Key(path As String) As String
        Get
            Dim i As Integer = path.LastIndexOf("\"c)
            Return If(CStr(Microsoft.Win32.Registry.GetValue(path.Substring(0, i), path.Substring(i + 1), "")), "")
        End Get
        Set(value As String)
            Dim i As Integer = path.LastIndexOf("\"c)
            Microsoft.Win32.Registry.SetValue(path.Substring(0, i), path.Substring(i + 1), value)
        End Set
    End Property

    ''' <summary>The 1-based position of what in text from start on, letter case ignored; 0 when
    ''' absent.</summary>
    Public Function Indexofignorecase(text As String, what As String, start As Integer) As Integer
        Return InStr(start, text, what, CompareMethod.Text)
    End Function

    ''' <summary>A message box; the program only asks for "ок" buttons, and "внимание" is the warning
    ''' icon.</summary>
    Public Sub Showmessage(text As String, buttons As String, icon As String, title As String)
        MessageBox.Show(text, title, MessageBoxButtons.OK, If(icon = "внимание", MessageBoxIcon.Warning, MessageBoxIcon.None))
    End Sub
End Class
