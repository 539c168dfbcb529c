''' <summary>What the game does, each through Form1 as the program shows it, then the rules it keeps.</summary>
Public Class GameTests

    <Fact>
    Public Sub TheProgramOpensOnTheLogo()
        Using Game As New GameForm
            Assert.Equal(Color.FromArgb(0, 0, 64).ToArgb(), CType(Game.PictureBox1.BackgroundImage, Bitmap).GetPixel(100, 100).ToArgb())
            Assert.True(Game.Button3.Visible)
            Assert.Equal("ИГРАТЬ!", Game.Button3.Text)
            Assert.False(Game.Label1.Visible Or Game.Label8.Visible Or Game.Label13.Visible)
            Assert.Equal(".\Sounds\Logo.mid", Game.Media.currentMedia)
            Assert.Equal("playing", Game.Media.playState)
        End Using
    End Sub

    <Fact>
    Public Sub PlayStartsLevelOne()
        Using Game As New GameForm
            Game.Button3.PerformClick()
            ' The order matters: Label5 must first read READY!, and only later must Label1 appear.
            ' WaitFor pumps messages between checks, so Form1's timers keep running while it
            ' waits.
            GameForm.WaitFor(Function() Game.Label5.Visible And Game.Label5.Text = "READY!")
            GameForm.WaitFor(Function() Game.Label1.Visible)
            Assert.False(Game.Button3.Visible Or Game.Label5.Visible)
            Assert.Equal("Выпито и закушено: 0 из 9", Game.Label2.Text)
            Assert.Equal("Бутылок: 9", Game.Label9.Text)
            Assert.Equal(New Point(1, 1), Game.Cur)
            Assert.Equal(GameForm.ManColour.ToArgb(), Game.Tile(1, 1))
            Assert.Equal(".\Sounds\1.mid", Game.Media.currentMedia)
            Assert.Equal("Осталось секунд: 300", Game.Label4.Text)
            ' The clock starts at 300, and one timer tick must bring it to 299 within three
            ' seconds.
            GameForm.WaitFor(Function() Game.Label4.Text = "Осталось секунд: 299", 3)
        End Using
    End Sub

    <Fact>
    Public Sub ArrowsMoveThePlayerAndScrollTheView()
        Using Game As New GameForm
            ' Play pads each short row with '.' floor, so this 30x20 map holds "@~.s" on row 0 and
            ' "..#" on row 1.
            Game.Play(30, 20, "@~.s", "..#")
            ' The player goes (0,0) to (1,0) to (2,0). The third press does not enter the 's' at
            ' (3,0), and it costs no health.
            Game.Press(Keys.Right, 3)
            Assert.Equal(New Point(2, 0), Game.Cur)
            Assert.Equal(Color.White.ToArgb(), Game.MapCell(1, 0))
            Assert.Equal("Здоровье: 100%", Game.Label1.Text)
            ' Down from (2,0) runs into the '#' at (2,1). The player stays where he is and loses
            ' 10 points of health.
            Game.Press(Keys.Down)
            Assert.Equal(New Point(2, 0), Game.Cur)
            Assert.Equal("Здоровье: 90%", Game.Label1.Text)

            ' Left goes to (1,0), two Downs to (1,2), then nine Rights to (10,2). W is still 0
            ' here, so the view first scrolls when x reaches 11.
            Game.Press(Keys.Left) : Game.Press(Keys.Down, 2) : Game.Press(Keys.Right, 9)
            Assert.Equal(New Point(10, 2), Game.Cur)
            Assert.Equal(0, Game.Field("W"))
            Game.Press(Keys.Right)
            Assert.Equal(1, Game.Field("W"))
            ' Five Downs from y=2 reach y=7 with H still 0. The sixth reaches y=8 and makes H 1.
            Game.Press(Keys.Down, 5)
            Assert.Equal(0, Game.Field("H"))
            Game.Press(Keys.Down)
            Assert.Equal(1, Game.Field("H"))
            ' With W=H=1, Tile puts cell (11,8) at pixel ((11-1+1)*17+8, (8-1+1)*17+8) =
            ' (195,144), the centre of its 17-pixel square.
            Assert.Equal(GameForm.ManColour.ToArgb(), Game.Tile(11, 8))
        End Using
    End Sub

    <Fact>
    Public Sub BottleThenMushroomInTurn()
        Using Game As New GameForm
            ' There are three 'b' and three 'm', hence "из 3". Stepping on 'b' at (1,0) and then
            ' 'm' at (2,0) makes one pair. The 'm' at (3,0) is then refused, because two of a kind
            ' may not follow each other.
            Game.Play(20, 15, "@bmm", "..bb", "..m")
            Game.Press(Keys.Right)
            Assert.Equal("Выпил, надо закусить...", Game.Label3.Text)
            Game.Press(Keys.Right)
            Assert.Equal("Выпито и закушено: 1 из 3", Game.Label2.Text)
            Game.Press(Keys.Right)
            Assert.Equal("Выпивку и закуску нужно чередовать", Game.Label3.Text)
            Assert.Equal(New Point(2, 0), Game.Cur)
            ' (2,1) is a 'b', so the player enters it. The 'b' at (3,1) is then refused as a
            ' second bottle in a row. Down onto the 'm' at (2,2) completes the second pair.
            Game.Press(Keys.Down) : Game.Press(Keys.Right)
            Assert.Equal("Выпивку и закуску нужно чередовать", Game.Label3.Text)
            Assert.Equal(New Point(2, 1), Game.Cur)
            Game.Press(Keys.Down)
            Assert.Equal("Выпито и закушено: 2 из 3", Game.Label2.Text)
            Assert.Equal("Хмель ударил порядочно", Game.Label6.Text)
            ' After 2 of 3 pairs the player is drawn in a colour other than ManColour. Label6
            ' gives the same text that DrunkennessFollowsThePairsTaken expects for 6 of 9.
            Assert.Equal(Color.FromArgb(150, 60, 255).ToArgb(), Game.Tile(2, 2))
            Assert.Equal("Грибов: 1", Game.Label8.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SkullKitAxeAndWood()
        Using Game As New GameForm
            ' While health is 100%, the '+' at (1,0) is not entered. With no 'a' taken yet, the
            ' 'w' at (0,2) stops the second Down at (0,1).
            Game.Play(20, 15, "@+", ".x+awrp.", "w")
            Game.Press(Keys.Right)
            Assert.Equal(New Point(0, 0), Game.Cur)
            Game.Press(Keys.Down, 2)
            Assert.Equal(New Point(0, 1), Game.Cur)
            ' The 'x' at (1,1) takes health to 80%. The '+' at (2,1) is then entered and adds 10.
            Game.Press(Keys.Right)
            Assert.Equal("Здоровье: 80%", Game.Label1.Text)
            Game.Press(Keys.Right)
            Assert.Equal("Здоровье: 90%", Game.Label1.Text)
            Game.Press(Keys.Right)
            Assert.Equal("Топоров: 1", Game.Label13.Text)
            ' Holding one axe, the player passes 'w', 'r' and 'p' to reach (7,1). Afterwards only
            ' the 'w' cell has changed, to (10,10,10). The 'x' cell he crossed now reads white.
            Game.Press(Keys.Right, 4)
            Assert.Equal(New Point(7, 1), Game.Cur)
            Assert.Equal(Color.FromArgb(10, 10, 10).ToArgb(), Game.MapCell(4, 1))
            Assert.Equal(Color.FromArgb(128, 128, 128).ToArgb(), Game.MapCell(5, 1))
            Assert.Equal(Color.FromArgb(128, 0, 128).ToArgb(), Game.MapCell(6, 1))
            Assert.Equal(Color.White.ToArgb(), Game.MapCell(1, 1))
        End Using
    End Sub

    <Fact>
    Public Sub WinningLeadsToTheNextLevelAndAfterTheLastToTheCredits()
        Using Game As New GameForm
            ' Both bottle and mushroom are taken, so the level is cleared and a (255,255,1) tile
            ' appears at (17,11). PressUntil is used because a heavily drunk player loses some
            ' presses. The player walks down to row 11 and then right until the READY! screen
            ' appears.
            Dim WinATestLevel = Sub()
                                    Game.Play(20, 15, "@bm")
                                    Game.Press(Keys.Right, 2)
                                    Assert.Equal("Ты все слопал. Поспи...", Game.Label3.Text)
                                    Assert.Equal(Color.FromArgb(255, 255, 1).ToArgb(), Game.Tile(17, 11))
                                    Game.PressUntil(Keys.Down, Function() Game.Cur.Y = 11)
                                    Game.PressUntil(Keys.Right, Function() Game.Label5.Visible)
                                    Assert.Equal("READY!", Game.Label5.Text)
                                    Assert.Equal(Color.FromArgb(100, 0, 0).ToArgb(), Game.Tile(17, 11))
                                    Assert.Equal(Color.FromArgb(0, 100, 0).ToArgb(), Game.Tile(18, 11))
                                End Sub
            WinATestLevel()
            ' The next level is loaded from Form1's own files: 5 pairs and 2.mid. After the second
            ' win, the credits show Button1, so that wait is allowed up to 30 seconds.
            GameForm.WaitFor(Function() Game.Label2.Text = "Выпито и закушено: 0 из 5")
            Assert.Equal(".\Sounds\2.mid", Game.Media.currentMedia)
            WinATestLevel()
            GameForm.WaitFor(Function() Game.Button1.Visible, 30)
            Assert.False(Game.Label5.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LosingGivesGameOverAndPlayRestartsWhileLivesRemain()
        Using Game As New GameForm
            Game.Play(20, 15, "@#")
            ' Each press into the wall costs 10 points, so ten presses take health from 100 to 0.
            ' The game then ends, and the music is stopped.
            Game.Press(Keys.Right, 10)
            Assert.Equal("GAME OVER!", Game.Label5.Text)
            Assert.Equal("Вы убились об стену! Пить надо с умом.", Game.Label3.Text)
            Assert.True(Game.Button1.Visible And Game.Button3.Visible)
            Assert.Equal("stopped", Game.Media.playState)

            Game.Button3.PerformClick()
            GameForm.WaitFor(Function() Game.Label2.Text = "Выпито и закушено: 0 из 9")
            Assert.Equal("Здоровье: 100%", Game.Label1.Text)
            ' Both fields are set by reflection. GameTime 1 runs out on the next tick. With Life
            ' 0, this loss hides Button3, while the first loss showed it.
            Game.SetField("Life", 0)
            Game.SetField("GameTime", 1)
            GameForm.WaitFor(Function() Game.Label5.Text = "GAME OVER!", 3)
            Assert.Equal("Время истекло. Поросторопнее надо быть чтоли...", Game.Label3.Text)
            Assert.False(Game.Button3.Visible)
            ' Button1 closes the form, so the Dispose at the end of Using finds it already
            ' disposed.
            Game.Button1.PerformClick()
            Assert.True(Game.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SpaceAndLostFocusPause()
        Using Game As New GameForm
            Game.Play(20, 15, "@")
            ' While paused, Timer1 is off, the music is paused and arrow keys leave Cur unchanged.
            ' A second Space undoes all three.
            Game.Press(Keys.Space)
            Assert.True(Game.Label5.Visible)
            Assert.Equal("PAUSE", Game.Label5.Text)
            Assert.False(Game.Timer1.Enabled)
            Assert.Equal("paused", Game.Media.playState)
            Game.Press(Keys.Right)
            Assert.Equal(New Point(0, 0), Game.Cur)
            Game.Press(Keys.Space)
            Assert.False(Game.Label5.Visible)
            Assert.True(Game.Timer1.Enabled)
            Game.Press(Keys.Right)
            Assert.Equal(New Point(1, 0), Game.Cur)
            ' Losing focus pauses the game just as Space does.
            Game.LoseFocus()
            Assert.Equal("PAUSE", Game.Label5.Text)
            Assert.False(Game.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickViewsTheMapUntilLabel7IsClicked()
        Using Game As New GameForm
            ' Before any level has started, a double click does not open the map view.
            Game.DoubleClickForm()
            Assert.False(Game.Label7.Visible)
            Game.Play(30, 15, "@")
            Game.DoubleClickForm()
            Assert.True(Game.Label7.Visible)
            Assert.False(Game.Timer1.Enabled)
            ' In the map view, arrows scroll W while Cur stays put. Clicking Label7 returns W to 0
            ' and restarts Timer1.
            Game.Press(Keys.Right, 2)
            Assert.Equal(2, Game.Field("W"))
            Assert.Equal(New Point(0, 0), Game.Cur)
            Game.ClickLabel7()
            Assert.Equal(0, Game.Field("W"))
            Assert.False(Game.Label7.Visible)
            Assert.True(Game.Timer1.Enabled)
            Game.Press(Keys.Right)
            Assert.Equal(New Point(1, 0), Game.Cur)
        End Using
    End Sub

    <Fact>
    Public Sub NewGameVolumeSizeAndEscapeKeys()
        Using Game As New GameForm
            Game.Play(20, 15, "@")
            ' N starts level one again, with the same pairs and start cell that PlayStartsLevelOne
            ' checks.
            Game.Press(Keys.N)
            Assert.Equal("Выпито и закушено: 0 из 9", Game.Label2.Text)
            Assert.Equal(New Point(1, 1), Game.Cur)
            ' PageUp at 100 stays at 100. PageDown lowers the volume by one and stops at 0.
            Game.Press(Keys.PageUp)
            Assert.Equal(100, Game.Media.volume)
            Game.Press(Keys.PageDown)
            Assert.Equal(99, Game.Media.volume)
            Game.Media.volume = 0
            Game.Press(Keys.PageDown)
            Assert.Equal(0, Game.Media.volume)
            Game.Width = 600
            ' R sets the form back to 380x430 whatever its width was.
            Game.Press(Keys.R)
            Assert.Equal(New Size(380, 430), Game.Size)
            Game.Press(Keys.Escape)
            Assert.True(Game.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AMapWithMoreBottlesThanMushroomsIsRefused()
        ' The refusal dialog blocks Play, so this timer closes every other open form every 200 ms.
        ' Before closing one, it joins that form's private field values into Message.
        Using Game As New GameForm, Dismiss As New Timer With {.Interval = 200}
            Dim Message As String = Nothing
            AddHandler Dismiss.Tick, Sub()
                                         For Each Dialog As Form In Application.OpenForms
                                             If Dialog IsNot Game Then Message = String.Join(" ", From F In Dialog.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) Select F.GetValue(Dialog)) : Dialog.Close() : Exit For
                                         Next
                                     End Sub
            Dismiss.Start()
            Game.Play(20, 15, "@bbm")
            ' With two bottles and one mushroom the map is refused, and the game form ends up
            ' disposed.
            Assert.Contains("Бутылей: 2, Грибов: 1", Message)
            Assert.True(Game.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AMissingSoundIsLoggedAndTheGameGoesOn()
        Using Game As New GameForm
            ' Without Wall.wav, the Audio replacement throws FileNotFoundException. Form1 must log
            ' it and keep playing. Finally puts the file back for later tests. Disabled
            ' parallelization keeps other tests away from Sounds and Error.log meanwhile.
            IO.File.Move("Sounds/Wall.wav", "Sounds/Wall.wav.away")
            Try
                IO.File.Delete("Error.log")
                Game.Play(20, 15, "@#")
                Game.Press(Keys.Right)
                Assert.Contains("Не найден звуковой файл Wall.wav", IO.File.ReadAllText("Error.log", Text.Encoding.Default))
                Assert.Equal("Здоровье: 90%", Game.Label1.Text)
                Game.Press(Keys.Down)
                Assert.Equal(New Point(0, 1), Game.Cur)
            Finally
                IO.File.Move("Sounds/Wall.wav.away", "Sounds/Wall.wav")
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DrunkennessFollowsThePairsTaken()
        Using Game As New GameForm
            Game.Play(20, 15, "@")
            ' With Bonuses 9, each BCount gives a Label6 text. Assert.Same checks that Man becomes
            ' that very image field, not a copy.
            Game.SetField("Bonuses", 9)
            For Each Step_ In {(3, "Трезвый, как стекло", "Man"), (4, "Слегка поддатый", "Man1"), (6, "Хмель ударил порядочно", "Man2"), (7, "В хлам - ни тяти, ни мамы...", "Man3")}
                Game.SetField("BCount", Step_.Item1)
                Game.Drunk()
                Assert.Equal(Step_.Item2, Game.Label6.Text)
                Assert.Same(Game.Field(Step_.Item3), Game.Field("Man"))
            Next
        End Using
    End Sub
End Class
