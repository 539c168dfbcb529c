' A tile maze game in which each pixel of a bitmap map is one cell and its RGB colour picks the
' cell's kind and sprite. Arrow keys go to the Go* routines, which read the target cell into C and
' ask CanGo whether it may be entered. If it may, they write the player colour YOUWIN there and
' restore the old cell from Tmp, then Draw runs Bon, Drw, DelMap and WIN on that same C. Map is
' changed in place as items are taken and beds appear. Timer1 counts GameTime down, and WIN hands
' over to StartLevel, whose worker thread calls NewGame for the next numbered map.
Imports System.drawing.Font
Imports System.drawing.StringFormat
Imports System.threading
Imports System.Threading.Timer
Imports System.Drawing
Imports System.Math

Public Class Form1
    Dim Th As Thread
    Dim wmp As New WMPLib.WindowsMediaPlayerClass
    ''' <summary>
    ''' MainBM is the back buffer that G draws into. It holds 20 by 15 tiles at a 17-pixel pitch
    ''' starting at 17, so the last tile ends at 357 by 272, inside 370 by 280.
    ''' </summary>
    Dim MainBM As Bitmap = New Bitmap(370, 280), G As Graphics = Graphics.FromImage(MainBM)
    ''' <summary>
    ''' W and H are the map pixel shown at the view's top left, and Cur is the player's map pixel.
    ''' WPos and HPos are the player's 1-based view column and row as found by the last Drw. C is
    ''' the cell being entered, Tmp is the colour left behind when the player next moves off, and
    ''' YOUWIN is the colour written for the player.
    ''' </summary>
    Dim BM As Bitmap, Col As Color, W, H As Integer, Cur As Point, WPos, HPos As Integer, Bonuses As Integer, C As Color, Music As String, Back As Point, Tmp As Color, YOUWIN As Color, Played As Boolean
    Dim Map As Bitmap, WMax, HMax As Integer
    Dim KIR As Bitmap, GRO As Bitmap, Man As Bitmap, Bonus As Bitmap, Grib As Bitmap, Bed1 As Bitmap, Bed2 As Bitmap, Sleep1 As Bitmap, Sleep2 As Bitmap, Man1 As Bitmap, Man2 As Bitmap, Man3 As Bitmap, Trava As Bitmap, Danger As Bitmap, Stone As Bitmap, Hlth As Bitmap, Musor As Bitmap, Wood As Bitmap, BreakWood As Bitmap, Axe As Bitmap
    ''' <summary>
    ''' Vipil_Zakusil is True when a bottle (0,255,0) is due next and False when a mushroom
    ''' (0,0,255) is due. Health is in tenths, so the label shows Health * 10 percent.
    ''' </summary>
    Dim BCount As Integer, Vipil_Zakusil As Boolean, Health As Integer, GameTime As Integer
    ''' <summary>
    ''' BreakStone counts axes collected, and CrashWood, once set, lets the player through Wood
    ''' cells. SoundDrunk keeps the drunk sound to one play per level.
    ''' </summary>
    Dim Look, Paused, SoundDrunk, CrashWood As Boolean, BreakStone As Integer, CanBreakStone As Boolean, GhostStone As Boolean
    ''' <summary>
    ''' Gates key handling, Timer1_Tick and Pause, so nothing reacts between a win or loss and the
    ''' next NewGame.
    ''' </summary>
    Dim GameProcess As Boolean
    ''' <summary>
    ''' The five counters that follow hold items still on the map. BonusCount sets them, Bon and
    ''' CanGo decrement them, and Statistic shows them.
    ''' </summary>
    Dim GRIBCount As Integer
    Dim BOTTLECount As Integer
    Dim DangerCount As Integer
    Dim AxeCount As Integer
    Dim HealthCount As Integer
    Dim Level As Integer
    Dim Again As Boolean = False
    ''' <summary>
    ''' GameOver checks Life before decrementing it. Starting from 3, the retry button appears on
    ''' the first three game overs and not on the fourth.
    ''' </summary>
    Dim Life As Integer = 3
    Public Sub New()
        InitializeComponent()
        AddHandler Me.DoubleClick, AddressOf Form1_DoubleClick
    End Sub
    Public Sub Statistic()
        Label8.Text = "Грибов: " & GRIBCount
        Label9.Text = "Бутылок: " & BOTTLECount
        Label10.Text = "Черепков: " & DangerCount
        Label11.Text = "Топоров: " & AxeCount
        Label12.Text = "Аптечек: " & HealthCount
    End Sub
    ''' <summary>
    ''' Counts every pixel of the map by colour. A level cannot be finished unless bottles equal
    ''' mushrooms, because each BCount step consumes one of each.
    ''' </summary>
    Public Sub BonusCount()
        Dim X As Integer, Y As Integer
        GRIBCount = 0
        BOTTLECount = 0
        DangerCount = 0
        AxeCount = 0
        HealthCount = 0
        For X = 0 To Map.Width - 1
            For Y = 0 To Map.Height - 1
                Dim C As Color = Map.GetPixel(X, Y)

                If (C.R = 0 And C.G = 0 And C.B = 255) Then GRIBCount += 1
                If (C.R = 0 And C.G = 255 And C.B = 0) Then BOTTLECount += 1
                If (C.R = 255 And C.G = 0 And C.B = 0) Then DangerCount += 1
                If (C.R = 0 And C.G = 128 And C.B = 0) Then AxeCount += 1
                If (C.R = 255 And C.G = 0 And C.B = 255) Then HealthCount += 1
            Next
        Next
        If GRIBCount <> BOTTLECount Then MsgBox("Количество бутылей и грибов должно быть равным. Отредактируйте карту и повторите попытку. Бутылей: " & BOTTLECount & ", Грибов: " & GRIBCount, MsgBoxStyle.Critical)
        ' Close only asks the form to close and returns here, so NewGame repeats the check and
        ' stops itself.
        If GRIBCount <> BOTTLECount Then Close()
    End Sub
    ''' <summary>
    ''' Plays a file from .\Sounds without waiting. Any failure, such as a missing file, is appended
    ''' to Error.log instead of being raised.
    ''' </summary>
    Public Sub Snd(ByVal Sound As String)
        Try : My.Computer.Audio.Play(".\Sounds\" & Sound, AudioPlayMode.Background)
        Catch ex As Exception : My.Computer.FileSystem.WriteAllText(".\Error.log", "Не найден звуковой файл " & Sound & vbNewLine, True, System.Text.Encoding.Default)
        End Try
    End Sub
    ''' <summary>
    ''' Redraws the 20 by 15 view whose top left is map pixel (X, Y). View cell (WX, HY) shows map
    ''' pixel (X+WX-1, Y+HY-1); for example, with X=5 and Y=2, cell (1,1) shows pixel (5,2) at
    ''' screen (17,17). The map must reach X+19 and Y+14, which the Move* clamps and NewGame's
    ''' placement keep. A colour matching no line reuses the previous cell's sprite.
    ''' </summary>
    Public Sub Drw(ByVal X As Integer, ByVal Y As Integer)
        Dim WX As Integer, HY As Integer
        For WX = 1 To 20
            For HY = 1 To 15
                Col = Map.GetPixel(WX + X - 1, HY + Y - 1)

                If Col.R = 0 And Col.G = 0 And Col.B = 0 Then BM = KIR
                If Col.R = 255 And Col.G = 255 And Col.B = 255 Then BM = GRO
                ' In this single-line If the whole colon chain is conditional, so WPos and HPos
                ' change only on the player pixel.
                If Col.R = 255 And Col.G = 0 And Col.B = 1 Then BM = Man : WPos = WX : HPos = HY
                If Col.R = 0 And Col.G = 255 And Col.B = 0 Then BM = Bonus
                If Col.R = 0 And Col.G = 0 And Col.B = 255 Then BM = Grib
                If Col.R = 255 And Col.G = 255 And Col.B = 1 Then BM = Bed1
                If Col.R = 255 And Col.G = 1 And Col.B = 255 Then BM = Bed2
                If Col.R = 100 And Col.G = 0 And Col.B = 0 Then BM = Sleep1
                If Col.R = 0 And Col.G = 100 And Col.B = 0 Then BM = Sleep2
                If Col.R = 0 And Col.G = 255 And Col.B = 255 Then BM = Trava
                If Col.R = 255 And Col.G = 0 And Col.B = 0 Then BM = Danger
                If Col.R = 255 And Col.G = 255 And Col.B = 0 Then BM = Stone
                If Col.R = 255 And Col.G = 0 And Col.B = 255 Then BM = Hlth
                If Col.R = 128 And Col.G = 128 And Col.B = 128 Then BM = Musor
                If Col.R = 192 And Col.G = 192 And Col.B = 192 Then BM = Wood
                If Col.R = 0 And Col.G = 128 And Col.B = 0 Then BM = Axe
                If Col.R = 10 And Col.G = 10 And Col.B = 10 Then BM = BreakWood
                ' This colour is drawn like a wall, but CanGo lets the player through it with a
                ' wood sound.
                If Col.R = 128 And Col.G = 0 And Col.B = 128 Then BM = KIR

                ' The rectangle takes the sprite's own size, so only 17-pixel sprites tile without
                ' gaps or overlap.
                G.DrawImage(BM, New Rectangle(WX * 17, HY * 17, BM.Width, BM.Height))
            Next
        Next
        Me.Refresh()
        PictureBox1.BackgroundImage = MainBM
    End Sub
    Public Sub PlayMusic()
        If Played = True Then wmp.play()
    End Sub
    ''' <summary>
    ''' Starts a level. The map is read afresh each time because the game writes into it, and Man
    ''' because Drunk replaces it. The view is placed so that the player stands in column 11 and
    ''' row 8, where the Go* routines scroll, as far as the map allows.
    ''' </summary>
    Public Sub NewGame(ByVal Music As String, ByVal MapFile As String)
        ' Loads a sprite from .\Pics by name.
        Dim Pic = Function(Name As String) New Bitmap(IO.Path.GetFullPath(".\Pics\" & Name & ".png"))
        Map = New Bitmap(IO.Path.GetFullPath(MapFile))
        KIR = Pic("KIR") : GRO = Pic("GRO") : Bonus = Pic("Bonus") : Grib = Pic("Grib") : Bed1 = Pic("Bed1") : Bed2 = Pic("Bed2") : Sleep1 = Pic("Sleep1") : Sleep2 = Pic("Sleep2")
        Trava = Pic("Trava") : Danger = Pic("Danger") : Stone = Pic("Stone") : Hlth = Pic("Hlth") : Musor = Pic("Musor") : Wood = Pic("Wood") : BreakWood = Pic("BreakWood") : Axe = Pic("Axe")
        Man = Pic("Man") : Man1 = Pic("Man1") : Man2 = Pic("Man2") : Man3 = Pic("Man3")
        ' On a colour mismatch BonusCount has already asked the form to close, so nothing below
        ' runs.
        BonusCount() : If GRIBCount <> BOTTLECount Then Exit Sub
        Bonuses = GRIBCount : Statistic()
        ' Vipil_Zakusil starts True, so the first item taken must be a bottle. Health 10 shows as
        ' 100 percent, and GameTime is counted down once per Timer1 tick.
        BCount = 0 : Vipil_Zakusil = True : Health = 10 : BreakStone = 0 : CrashWood = False : SoundDrunk = False : Look = False : Paused = False : GameTime = 300
        Label1.Text = "Здоровье: " & Health * 10 & "%"
        Label2.Text = "Выпито и закушено: " & BCount & " из " & Bonuses
        Label3.Text = "Уровень " & Level & ". Выпей, закуси и иди спать!"
        Label4.Text = "Осталось секунд: " & GameTime
        Label6.Text = "Трезвый, как стекло"
        Label13.Text = "Топоров: " & BreakStone
        Dim X As Integer, Y As Integer
        For X = 0 To Map.Width - 1
            For Y = 0 To Map.Height - 1
                Dim C As Color = Map.GetPixel(X, Y)
                ' If the map holds several player pixels, the last one in the X-outer, Y-inner
                ' scan wins.
                If C.R = 255 And C.G = 0 And C.B = 1 Then Cur = New Point(X, Y)
            Next
        Next
        ' Tmp starts as white, so the start cell becomes floor when the player first steps off it.
        YOUWIN = Color.FromArgb(255, 0, 1) : Tmp = Color.White
        WMax = Map.Width - 20 : HMax = Map.Height - 15
        ' Example: a 40 by 30 map gives WMax=20 and HMax=15. With Cur=(3,25),
        ' W=Max(0,Min(-7,20))=0 and H=Max(0,Min(18,15))=15.
        W = Max(0, Min(Cur.X - 10, WMax)) : H = Max(0, Min(Cur.Y - 7, HMax))
        Drw(W, H)
        wmp.currentMedia = wmp.newMedia(Music) : Played = True : PlayMusic()
        ShowInfo(True) : Label5.Visible = False : Button1.Visible = False : Button3.Visible = False
        KeyPreview = True : Timer1.Enabled = True : GameProcess = True
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        wmp.currentMedia = wmp.newMedia(".\Sounds\Logo.mid")
        wmp.play()

        Dim Logo As New Bitmap(IO.Path.GetFullPath(".\Pics\Logo.png"))
        G.DrawImage(Logo, New Rectangle(0, 0, Logo.Width, Logo.Height))
        PictureBox1.BackgroundImage = MainBM
        Level = 1
        ' With PictureBox1 as parent, Label5's position is relative to the picture and it draws
        ' over the game view.
        Label5.Parent = PictureBox1
        ShowInfo(False)
        wmp.volume = 100
    End Sub
    ''' <summary>
    ''' The four Move* routines shift the view by one cell, clamped to 0..WMax or 0..HMax, and
    ''' redraw only when it really moved; at W=WMax, MoveRight undoes its increment without drawing.
    ''' </summary>
    Private Sub MoveRight()
        W += 1
        If W <= WMax Then Drw(W, H) Else W = WMax
    End Sub
    Private Sub MoveLeft()
        W -= 1
        If W >= 0 Then Drw(W, H) Else W = 0
    End Sub
    Private Sub MoveUp()
        H -= 1
        If H >= 0 Then Drw(W, H) Else H = 0
    End Sub
    Private Sub MoveDown()
        H += 1
        If H <= HMax Then Drw(W, H) Else H = HMax
    End Sub
    ''' <summary>
    ''' Example with Bonuses=10: BCount up to 3 is sober (10/3 is 3.33), 4 to 5 gives Man1 (10/1.8
    ''' is 5.56), 6 to 7 gives Man2 (10/1.3 is 7.69), and 8 to 10 gives Man3. Man stays replaced
    ''' until NewGame reloads it.
    ''' </summary>
    Public Sub Drunk()
        If BCount <= Bonuses / 3 Then Label6.Text = "Трезвый, как стекло" : Exit Sub
        If BCount > Bonuses / 1.3 Then
            Man = Man3 : Label6.Text = "В хлам - ни тяти, ни мамы..." : If SoundDrunk = False Then Snd("Drunk.wav") : SoundDrunk = True : Exit Sub
        Else
            If BCount > Bonuses / 1.8 Then Man = Man2 : Label6.Text = "Хмель ударил порядочно" : Exit Sub
            If BCount > Bonuses / 3 Then Man = Man1 : Label6.Text = "Слегка поддатый" : Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Applies the effect of the cell C that CanGo has just let the player enter. Out-of-turn
    ''' bottles and mushrooms never get here, because CanGo refuses them.
    ''' </summary>
    Public Sub Bon()
        ' Health is clamped at 0, so the next line's Health = 0 test also catches a fall from 1 to
        ' -1.
        If C.R = 255 And C.G = 0 And C.B = 0 Then Snd("Danger.wav") : Health -= 2 : DangerCount -= 1 : If Health < 0 Then Health = 0
        If C.R = 255 And C.G = 0 And C.B = 0 Then Label1.Text = "Здоровье: " & Health * 10 & "%" : If Health = 0 Then GameOver() : Label3.Text = "Вас съела черепушка! До свидания."
        If C.R = 0 And C.G = 128 And C.B = 0 Then CrashWood = True : BreakStone += 1 : Snd("Health.wav") : AxeCount -= 1 : Label13.Text = "Топоров: " & BreakStone
        If C.R = 0 And C.G = 255 And C.B = 0 And Vipil_Zakusil = True Then Label3.Text = "Выпил, надо закусить..." : Snd("Bottle.wav") : BOTTLECount -= 1 : Vipil_Zakusil = False
        If C.R = 0 And C.G = 0 And C.B = 255 And Vipil_Zakusil = False Then
            BCount += 1 : Label2.Text = "Выпито и закушено: " & BCount & " из " & Bonuses : Label3.Text = "Закусил - выпей еще!" : Snd("Grib.wav") : GRIBCount -= 1 : Drunk() : Vipil_Zakusil = True
            ' After the last pair, two cells beside each other near the bottom right turn into bed
            ' colours, which WIN watches for. On a 40 by 30 map these are (37,26) and (38,26).
            If BCount = Bonuses Then Snd("EXIT.wav") : Label3.Text = "Ты все слопал. Поспи..." : Map.SetPixel(Map.Width - 3, Map.Height - 4, Color.FromArgb(255, 255, 1)) : Map.SetPixel(Map.Width - 2, Map.Height - 4, Color.FromArgb(255, 1, 255))
        End If
        Statistic()
    End Sub
    ''' <summary>
    ''' Paus True resumes music and Timer1, and False pauses them; Paused always ends up as Not
    ''' Paus. Space passes Paused, so it toggles.
    ''' </summary>
    Public Sub Pause(ByVal Paus As Boolean)
        If GameProcess = False Then Exit Sub
        If Paus = True Then wmp.play() : Played = True Else Label5.ForeColor = Color.Blue : Label5.Text = "PAUSE" : Played = False : wmp.pause()
        Paused = Not Paus : Label5.Visible = Not Paus : Timer1.Enabled = Paus
    End Sub
    ''' <summary>
    ''' Volume, Escape and R work at any time, but the rest only while a game runs. In Look mode the
    ''' arrows scroll the view instead of moving the player.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.PageUp And wmp.volume < 100 Then wmp.volume += 1
        If e.KeyCode = Keys.PageDown And wmp.volume > 0 Then wmp.volume -= 1
        If e.KeyCode = Keys.Escape Then Close()
        If e.KeyCode = Keys.R Then Width = 380 : Height = 430

        If GameProcess = False Then Exit Sub
        If Look = False Then
            If e.KeyCode = Keys.N Then
                ' Restarts at map 1 with whatever Music holds, so the current track keeps playing.
                NewGame(Music, ".\Pics\1.bmp")
            End If
            If e.KeyCode = Keys.Space Then Pause(Paused)
            If Paused = True Then Exit Sub
            ' When very drunk, Int(Rnd() * 3) is 0, 1 or 2 with equal odds, so about one arrow
            ' press in three is dropped.
            If BCount > Bonuses / 1.3 Then If Int(Rnd() * 3) = 2 Then Exit Sub

            If e.KeyCode = Keys.Left Then
                GoLeft()
            End If
            If e.KeyCode = Keys.Right Then
                GoRight()
            End If
            If e.KeyCode = Keys.Up Then
                GoUp()
            End If
            If e.KeyCode = Keys.Down Then
                GoDown()
            End If
        Else
            If e.KeyCode = Keys.Left Then
                MoveLeft()
            End If
            If e.KeyCode = Keys.Right Then
                MoveRight()
            End If
            If e.KeyCode = Keys.Up Then
                MoveUp()
            End If
            If e.KeyCode = Keys.Down Then
                MoveDown()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Decides whether the player may enter C and applies entry side effects such as sounds,
    ''' damage, healing and axe use. Besides the checks on the cell's own kind, a bottle or mushroom
    ''' taken out of turn is refused with a message.
    ''' </summary>
    Public Function CanGo() As Boolean
        If C.R = 128 And C.G = 0 And C.B = 128 Then Snd("Wood.wav")
        ' Broken wood becomes (10,10,10) in C, so Bon ignores it and DelMap keeps it as Tmp,
        ' leaving broken wood behind once the player moves on.
        If C.R = 192 And C.G = 192 And C.B = 192 Then If CrashWood = True Then Snd("Wood.wav") : C = Color.FromArgb(10, 10, 10) Else Return False
        If C.R = 0 And C.G = 0 And C.B = 0 Then
            Snd("Wall.wav")
            ' Passing a wall costs two axes and needs CanBreakStone; otherwise each bump costs 10
            ' percent health. A wall passed through becomes floor once left, because DelMap sets
            ' Tmp to white.
            If BreakStone < 2 Or CanBreakStone = False Then
                Health -= 1 : Label1.Text = "Здоровье: " & Health * 10 & "%" : If Health = 0 Then GameOver() : Label3.Text = "Вы убились об стену! Пить надо с умом."
            Else
                BreakStone -= 2 : Label13.Text = "Топоров: " & BreakStone : Return True
            End If
            Return False
        End If
        If C.R = 255 And C.G = 255 And C.B = 0 Then Snd("Stone.wav") : Return False
        ' A health cell can be entered only below full health, healing one tenth; at full health
        ' it blocks like a wall.
        If C.R = 255 And C.G = 0 And C.B = 255 Then If Health < 10 Then Snd("Health.wav") : Health += 1 : Label1.Text = "Здоровье: " & Health * 10 & "%" : HealthCount -= 1 : Statistic() Else Return False
        ' The empty branches are the out-of-turn cases, which fall through to the refusal below;
        ' every other cell returns True.
        If C.R = 0 And C.G = 255 And C.B = 0 And Vipil_Zakusil = False Then
        ElseIf C.R = 0 And C.G = 0 And C.B = 255 And Vipil_Zakusil = True Then
        Else
            Return True
        End If

        Label3.Text = "Выпивку и закуску нужно чередовать"
        Snd("EAT.wav")
        Return False
    End Function
    ''' <summary>
    ''' Fires when the entered cell is one of the two beds made by Bon. Both beds are repainted as
    ''' Sleep1 and Sleep2, the view is redrawn, and the next level's intro starts.
    ''' </summary>
    Public Sub WIN()
        If C.R = 255 And C.G = 255 And C.B = 1 Or C.R = 255 And C.G = 1 And C.B = 255 Then
            If Cur.X = Map.Width - 3 Then YOUWIN = Color.FromArgb(100, 0, 0)
            If Cur.X = Map.Width - 2 Then YOUWIN = Color.FromArgb(0, 100, 0)
            KeyPreview = False : Played = False : wmp.stop()
            Snd("WIN.wav")
            Label3.Text = "Поздравления! Ты - настоящий алкоголик!"
            Label5.ForeColor = Color.White
            Label5.Text = "READY!"
            Label5.Visible = True
            Map.SetPixel(Map.Width - 3, Map.Height - 4, Color.FromArgb(100, 0, 0))
            Map.SetPixel(Map.Width - 2, Map.Height - 4, Color.FromArgb(0, 100, 0))
            Drw(W, H)
            GameProcess = False
            Level += 1
            StartLevel()
        End If
    End Sub
    ''' <summary>
    ''' Runs LevelIntro on a worker thread so the two-second wait and the credits scroll leave the
    ''' form responsive. Th is kept so FormClosing can abort it.
    ''' </summary>
    Friend Sub StartLevel()
        Th = New Thread(AddressOf LevelIntro)
        Th.Start()
        Label5.Visible = True
    End Sub
    ''' <summary>
    ''' Runs on Th, off the form's thread, so each change to a control or to MainBM goes through
    ''' Me.Invoke. It starts level Level after READY!, or scrolls the end credits when no map is left.
    ''' </summary>
    Public Sub LevelIntro()
        ' Levels are .\Pics\1.bmp, 2.bmp and so on, and the first missing number ends the game
        ' with the credits.
        If IO.File.Exists(".\Pics\" & Level & ".bmp") = False Then
            Dim T As Bitmap = Nothing, Y As Integer
            ' Invoke waits for the delegate, so T is set before the loop reads T.Height.
            Me.Invoke(New MethodInvoker(Sub()
                                            T = Titr() : Label5.Visible = False
                                        End Sub))
            ' Steps the credits up by 2 pixels every 25 ms, from just below the picture until
            ' their last line leaves the top.
            For Y = PictureBox1.Height To -T.Height Step -2
                Me.Invoke(New MethodInvoker(Sub()
                                                G.Clear(Color.Black) : G.DrawImage(T, 0, Y) : PictureBox1.Refresh()
                                            End Sub))
                Thread.Sleep(25)
            Next
            Me.Invoke(New MethodInvoker(Sub() Button1.Visible = True))
            Exit Sub
        End If
        Me.Invoke(New MethodInvoker(Sub()
                                        Label5.ForeColor = Color.White : Label5.Text = "READY!" : Label5.Visible = True
                                    End Sub))
        Thread.Sleep(2000)
        ' Each level's music shares its number with the map.
        Music = ".\Sounds\" & Level & ".mid"
        Me.Invoke(New MethodInvoker(Sub() NewGame(Music, ".\Pics\" & Level & ".bmp")))
    End Sub
    ''' <summary>
    ''' Builds the credits image: three header lines at y 10, 40 and 70, then the _End resource text
    ''' centred from y 150. The height is the text's measured wrapped height at width
    ''' PictureBox1.Width - 50, plus 150 for the header.
    ''' </summary>
    Public Function Titr() As Bitmap
        Dim _End As String = My.Resources._End
        Dim F As New Font("Tahoma", 20, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Pixel)
        Dim HL As Integer = G.MeasureString(_End, F, PictureBox1.Width - 50).Height + 150
        Dim Bitmp As New Bitmap(PictureBox1.Width, HL)
        Dim Gr As Graphics = Graphics.FromImage(Bitmp)
        Gr.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias

        Dim stringFormat1 As New System.Drawing.StringFormat

        stringFormat1.Alignment = StringAlignment.Center

        Gr.DrawString("          ПОЗДРАВЛЕНИЯ!!!", F, Brushes.White, 20, 10)
        Gr.DrawString("     Это безусловная победа!", F, Brushes.Red, 20, 40)
        Gr.DrawString("         Игра окончена...", F, Brushes.Yellow, 20, 70)
        Gr.DrawString(_End, F, Brushes.White, New RectangleF(20, 150, PictureBox1.Width - 50, HL), stringFormat1)
        Return Bitmp
    End Function
    Public Function Ttl() As Bitmap
        Dim Bitmp As New Bitmap(400, 100)
        ' This local G hides the form's G, so MainBM is not touched.
        Dim G As Graphics = Graphics.FromImage(Bitmp)
        G.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        G.DrawString(Label5.Text, Label5.Font, Brushes.White, 0, 0)

        Return Bitmp
    End Function
    Public Sub ShowInfo(ByVal YES As Boolean)
        Label1.Visible = YES
        Label2.Visible = YES
        Label3.Visible = YES
        Label4.Visible = YES
        Label13.Visible = YES
        Label6.Visible = YES
        Label8.Visible = YES
        Label9.Visible = YES
        Label10.Visible = YES
        Label11.Visible = YES
        Label12.Visible = YES

        PictureBox2.Visible = YES
        PictureBox3.Visible = YES
        PictureBox4.Visible = YES
    End Sub
    ''' <summary>
    ''' Level is unchanged after a loss, so retrying reloads the same map.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        StartLevel()
        Button3.Visible = False
        Label1.Focus()
    End Sub
    ''' <summary>
    ''' Picks what the current cell turns into when the player leaves it: these three colours
    ''' persist, and every other cell becomes white floor, so items taken vanish.
    ''' </summary>
    Public Sub DelMap()
        If C = Color.FromArgb(128, 128, 128) Or C = Color.FromArgb(10, 10, 10) Or C = Color.FromArgb(128, 0, 128) Then Tmp = C Else Tmp = Color.White
    End Sub
    ''' <summary>
    ''' Bon must run before Drw so the beds it adds are drawn. DelMap must set Tmp before the next
    ''' Go* writes it. WIN comes last because it may redraw and end the level.
    ''' </summary>
    Public Sub Draw()
        Bon()

        Drw(W, H)
        DelMap()

        WIN()
    End Sub
    ''' <summary>
    ''' WPos &gt; 10 And WPos &lt; 12 means view column 11, so the view scrolls to keep the player
    ''' in that column. Example: with W=0 and Cur.X=10, WPos is 11, W becomes 1, and after the step
    ''' the player is again in column 11. At W=WMax the clamp stops the scroll and the player drifts
    ''' right.
    ''' </summary>
    Private Sub GoRight()
        If Cur.X = Map.Width - 1 Then Exit Sub
        C = Map.GetPixel(Cur.X + 1, Cur.Y) : If CanGo() = False Then Exit Sub
        Map.SetPixel(Cur.X + 1, Cur.Y, YOUWIN)
        Map.SetPixel(Cur.X, Cur.Y, Tmp)
        If WPos > 10 And WPos < 12 Then MoveRight()
        Cur.X += 1

        Draw()
    End Sub
    Private Sub GoLeft()
        If Cur.X = 0 Then Exit Sub
        C = Map.GetPixel(Cur.X - 1, Cur.Y) : If CanGo() = False Then Exit Sub
        Map.SetPixel(Cur.X - 1, Cur.Y, YOUWIN)
        Map.SetPixel(Cur.X, Cur.Y, Tmp)
        If WPos > 10 And WPos < 12 Then MoveLeft()
        Cur.X -= 1

        Draw()
    End Sub
    ''' <summary>
    ''' Vertical moves keep the player in view row 8 the same way, using HPos.
    ''' </summary>
    Private Sub GoUp()
        If Cur.Y = 0 Then Exit Sub
        C = Map.GetPixel(Cur.X, Cur.Y - 1) : If CanGo() = False Then Exit Sub
        Map.SetPixel(Cur.X, Cur.Y - 1, YOUWIN)
        Map.SetPixel(Cur.X, Cur.Y, Tmp)
        If HPos > 7 And HPos < 9 Then MoveUp()
        Cur.Y -= 1

        Draw()
    End Sub
    Private Sub GoDown()
        If Cur.Y = Map.Height - 1 Then Exit Sub
        C = Map.GetPixel(Cur.X, Cur.Y + 1) : If CanGo() = False Then Exit Sub
        Map.SetPixel(Cur.X, Cur.Y + 1, YOUWIN)
        Map.SetPixel(Cur.X, Cur.Y, Tmp)
        If HPos > 7 And HPos < 9 Then MoveDown()
        Cur.Y += 1

        Draw()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If GameProcess = False Then Exit Sub
        GameTime -= 1
        Label4.Text = "Осталось секунд: " & GameTime
        ' Each of the last ten ticks plays a warning sound.
        If GameTime <= 10 Then Snd("NoTIME.wav")
        If GameTime = 0 Then GameOver() : Label3.Text = "Время истекло. Поросторопнее надо быть чтоли..."
    End Sub
    Public Sub GameOver()
        KeyPreview = False
        Button1.Visible = True
        If Life > 0 Then Button3.Visible = True
        Played = False : wmp.stop()
        Snd("LOSE.wav")
        Label5.ForeColor = Color.Red
        Label5.Text = "GAME OVER!"
        Label5.Visible = True
        ' Life drops only after Button3's visibility has been decided from its old value.
        GameProcess = False : Again = True : Life -= 1
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub
    ''' <summary>
    ''' Map view during a game: the view is saved in Back and the countdown stops, so the arrows
    ''' scroll the view without moving the player until Label7_Click returns.
    ''' </summary>
    Private Sub Form1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If GameProcess = False Then Exit Sub
        Back = New Point(W, H) : Look = True : Label7.Visible = True : Timer1.Enabled = False
    End Sub
    ''' <summary>
    ''' Puts the view back where it was saved and restarts the countdown.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        Label7.Visible = False
        Look = False
        W = Back.X
        H = Back.Y
        Drw(W, H)
        Timer1.Enabled = True
    End Sub
    ''' <summary>
    ''' Losing focus pauses and regaining it resumes; Pause ignores both outside a game.
    ''' </summary>
    Private Sub Form1_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Pause(False)
    End Sub
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Pause(True)
    End Sub
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Errors here are skipped, including Th being Nothing when no level was ever started.
        On Error Resume Next
        wmp.stop()
        Th.Abort()
    End Sub
End Class
