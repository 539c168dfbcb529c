<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Form1 shown as the program shows it, with the keys, clicks and focus changes that a player gives
''' it, and a look at the fields that the game keeps.
''' </summary>
Friend Class GameForm
    Inherits WindowsApplication1.Form1

    Public Shared ReadOnly ManColour As Color = Color.FromArgb(255, 140, 0)
    Private Shared ReadOnly Colours As New Dictionary(Of Char, Color) From {
        {"#"c, Color.Black}, {"."c, Color.White}, {"@"c, Color.FromArgb(255, 0, 1)}, {"b"c, Color.FromArgb(0, 255, 0)},
        {"m"c, Color.FromArgb(0, 0, 255)}, {"~"c, Color.FromArgb(0, 255, 255)}, {"x"c, Color.FromArgb(255, 0, 0)},
        {"s"c, Color.FromArgb(255, 255, 0)}, {"+"c, Color.FromArgb(255, 0, 255)}, {"r"c, Color.FromArgb(128, 128, 128)},
        {"w"c, Color.FromArgb(192, 192, 192)}, {"a"c, Color.FromArgb(0, 128, 0)}, {"p"c, Color.FromArgb(128, 0, 128)}}

    Public Sub New()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Show()
        Pump(0.2)
    End Sub

    ''' <summary>Starts a level on a map of Width x Height floor cells that holds Rows at its top left.</summary>
    Public Sub Play(ByVal Width As Integer, ByVal Height As Integer, ByVal ParamArray Rows As String())
        Dim Map As New Bitmap(Width, Height, Imaging.PixelFormat.Format24bppRgb)
        For Y = 0 To Height - 1
            For X = 0 To Width - 1
                Map.SetPixel(X, Y, Colours(If(Y < Rows.Length AndAlso X < Rows(Y).Length, Rows(Y)(X), "."c)))
            Next
        Next
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".bmp")
        Map.Save(File, Imaging.ImageFormat.Bmp)
        NewGame(".\Sounds\Test.mid", File)
    End Sub

    Public Sub Press(ByVal Key As Keys, Optional ByVal Times As Integer = 1)
        For I = 1 To Times
            OnKeyDown(New KeyEventArgs(Key))
        Next
    End Sub

    ''' <summary>Presses Key until Done holds: heavily drunk, the game drops one press in three.</summary>
    Public Sub PressUntil(ByVal Key As Keys, ByVal Done As Func(Of Boolean))
        For I = 1 To 200
            If Done() Then Exit Sub
            Press(Key)
        Next
        Assert.True(Done())
    End Sub

    Public Sub DoubleClickForm()
        OnDoubleClick(EventArgs.Empty)
    End Sub
    Public Sub ClickLabel7()
        InvokeOnClick(Label7, EventArgs.Empty)
    End Sub
    Public Sub LoseFocus()
        OnDeactivate(EventArgs.Empty)
    End Sub

    Public Function Field(ByVal Name As String) As Object
        Return GetType(WindowsApplication1.Form1).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Me)
    End Function
    Public Sub SetField(ByVal Name As String, ByVal Value As Object)
        GetType(WindowsApplication1.Form1).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(Me, Value)
    End Sub
    Public ReadOnly Property Cur As Point
        Get
            Return Field("Cur")
        End Get
    End Property
    Public ReadOnly Property Media As WMPLib.WindowsMediaPlayerClass
        Get
            Return Field("wmp")
        End Get
    End Property

    ''' <summary>The colour drawn in PictureBox1 for map cell X, Y of the current view.</summary>
    Public Function Tile(ByVal X As Integer, ByVal Y As Integer) As Integer
        Dim Board As Bitmap = PictureBox1.BackgroundImage
        Return Board.GetPixel((X - Field("W") + 1) * 17 + 8, (Y - Field("H") + 1) * 17 + 8).ToArgb()
    End Function
    Public Function MapCell(ByVal X As Integer, ByVal Y As Integer) As Integer
        Return CType(Field("Map"), Bitmap).GetPixel(X, Y).ToArgb()
    End Function

    ''' <summary>Runs the form's messages for the given seconds, as the program's message loop does.</summary>
    Public Shared Sub Pump(ByVal Seconds As Double)
        Dim Until = Date.Now.AddSeconds(Seconds)
        Do
            Application.DoEvents() : Threading.Thread.Sleep(10)
        Loop While Date.Now < Until
    End Sub
    Public Shared Sub WaitFor(ByVal Done As Func(Of Boolean), Optional ByVal Seconds As Double = 15)
        Dim Until = Date.Now.AddSeconds(Seconds)
        Do Until Done() OrElse Date.Now > Until
            Application.DoEvents() : Threading.Thread.Sleep(10)
        Loop
        Assert.True(Done())
    End Sub
End Class
