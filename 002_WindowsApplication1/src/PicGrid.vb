' Reveals a randomly chosen quiz picture one tile at a time, with each tile's detail and colour
' set by the score from a question dialog. On load, each .jpg in the image folder is rewritten as
' a .px0 file and the .jpg is deleted; newpic reverses that transform in memory for one random
' .px0 and sets up a black canvas of the same size. Each Timer1 tick asks a question, paints the
' current tile from mypic onto mybmp, and moves cx and cy on. After the last tile the stage number
' rises and the timer stops until a double-click. The stage-2 pass stores each tile's block size
' in scl, which the stage-3 pass reads back.
Imports System.Drawing.Imaging
Imports System.IO

Public Class PicGrid
    Dim imagepath As String

    Dim mypic, mybmp As Bitmap
    ''' <summary>
    ''' Column (cx) and row (cy) of the tile that the next tick paints.
    ''' </summary>
    Dim cx As Integer = 0
    Dim cy As Integer = 0
    ''' <summary>
    ''' Block size chosen for each tile in stage 2, indexed by column and row and reused in stage 3.
    ''' </summary>
    Dim scl(10, 10) As Integer
    ''' <summary>
    ''' Random value from 0 to 6, drawn again for each picture, that can replace the stage-3 colour
    ''' filter for high scores.
    ''' </summary>
    Dim artistic As Integer = 0
    ''' <summary>
    ''' Tile width and height in pixels, set by newpic to a quarter of the image size.
    ''' </summary>
    Dim bsx As Integer = 128
    Dim bsy As Integer = 128
    Dim stage As Integer = 1
    ''' <summary>
    ''' Edge in pixels of the square blocks a tile is drawn with; 0 leaves the tile unpainted.
    ''' </summary>
    Dim scaledown As Integer = 32
    Dim cypher(32, 32) As Integer
    Dim filename As String

    Private Sub PicGrid_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
    End Sub

    Private Sub PicGrid_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        savescores()
    End Sub

    Private Sub PicGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Folder ending in a backslash, since file names are appended directly.
        imagepath = RalnoVelGetIniValue(inifile, "ImagePath", "mouseflashimages\", False)

        If Dir(imagepath & "*.jpg") <> "" Then
            ' No is the default button, and answering No ends the whole program.
            If MsgBox("I will encrypt quiz images in '" & imagepath & "' Ok?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Else
                End
            End If
        End If


        Dim tmpstr As String
        tmpstr = Dir(imagepath & "*.jpg")
        Do While tmpstr <> ""
            encrypt(imagepath & tmpstr)
            tmpstr = Dir()
        Loop

        Randomize()
        newpic()
    End Sub

    ''' <summary>
    ''' Undoes encrypt: drops the ten leading bytes, inverts each remaining byte again and writes a
    ''' .jpg, then deletes the .px0.
    ''' </summary>
    Private Sub decrypt(ByVal filen As String)
        Dim strm As New FileStream(filen, FileMode.Open)
        Dim strm2 As New FileStream(Replace(LCase(filen), ".px0", ".jpg"), FileMode.Create)
        Dim br As New BinaryReader(strm)
        Dim bw As New BinaryWriter(strm2)
        Dim b As Byte
        Dim lnt As Integer = 1
        Do While lnt <= 10
            br.ReadByte()
            lnt = lnt + 1
        Loop
        Try
            While True
                b = br.ReadByte
                b = b Xor 255
                bw.Write(b)
            End While
        Catch ex As EndOfStreamException
        End Try
        br.Close()
        bw.Close()
        Kill(filen)
    End Sub

    ''' <summary>
    ''' Writes ten &amp;HC0 bytes, then every source byte XOR 255 (each bit inverted, so &amp;H00
    ''' becomes &amp;HFF), and deletes the source. The output path is the lowercased input path with
    ''' .jpg swapped, so "Pics\Cat.JPG" becomes "pics\cat.px0".
    ''' </summary>
    Private Sub encrypt(ByVal filen As String)
        Dim strm As New FileStream(filen, FileMode.Open)
        Dim strm2 As New FileStream(Replace(LCase(filen), ".jpg", ".px0"), FileMode.Create)
        Dim br As New BinaryReader(strm)
        Dim bw As New BinaryWriter(strm2)
        Dim b As Byte
        Dim lnt As Integer = 1
        Do While lnt <= 10
            b = &HC0
            bw.Write(b)
            lnt = lnt + 1
        Loop
        Try
            While True
                b = br.ReadByte
                b = b Xor 255
                bw.Write(b)
            End While
        Catch ex As EndOfStreamException
        End Try
        br.Close()
        bw.Close()
        Kill(filen)
    End Sub
    Private Function GetEncoderInfo(ByVal mimeType As String) As ImageCodecInfo
        Dim j As Integer
        Dim encoders As ImageCodecInfo()
        encoders = ImageCodecInfo.GetImageEncoders()
        For j = 0 To encoders.Length - 1
            If encoders(j).MimeType = mimeType Then
                Return encoders(j)
            End If
        Next j
        Return Nothing
    End Function
    ''' <summary>
    ''' Stops the timer, resets the tile position to the first tile and sets stage 2, then loads a
    ''' random .px0 into mypic and a blank canvas into mybmp.
    ''' </summary>
    Private Sub newpic()
        Timer1.Enabled = False

        stage = 2
        cx = 0 : cy = 0
        artistic = Int(Rnd() * 7)
        Me.Text = "Click To Start!"
        Dim g As String
        Dim lnt As Integer = 0
        g = Dir(imagepath & "*.px0")
        Do While g <> ""
            lnt = lnt + 1
            g = Dir()
        Loop
        ' Picks a position from 1 to the file count; with 5 files and Rnd 0.7, Int(3.5)+1 gives 4,
        ' so the loop below calls Dir three more times to land on the fourth file.
        Dim myrnd As Integer = Int(Rnd() * lnt) + 1

        g = Dir(imagepath & "*.px0")
        For lnt = 1 To myrnd - 1
            g = Dir()
        Next lnt

        ' With no picture in the folder the window closes.
        If g = "" Then Me.Close() : Exit Sub
        Dim mypicfile As String = g
        filename = mypicfile

        ' Both bitmaps are disposed before being replaced, so each new picture releases the
        ' previous one's image memory.
        If mybmp IsNot Nothing Then
            mybmp.Dispose()
        End If
        If mypic IsNot Nothing Then
            mypic.Dispose()
        End If


        Dim strm As New FileStream(imagepath & mypicfile, FileMode.Open)
        Dim br As New BinaryReader(strm)
        Dim b As Byte

        Dim lntpt As Integer = 1
        ' Skips the ten-byte header that encrypt writes before the inverted data.
        Do While lntpt <= 10
            br.ReadByte()
            lntpt = lntpt + 1
        Loop


        Dim ms As New MemoryStream

        Try
            While True
                b = br.ReadByte
                ' Inverting a second time restores the original byte.
                b = b Xor 255

                ms.WriteByte(b)
            End While
        Catch ex As Exception
        End Try
        br.Close()
        ms.Position = 0
        mypic = Image.FromStream(ms)
        ms.Close()
        Dim dev As Graphics
        dev = Me.PictureBox1.CreateGraphics()

        ' A blank canvas that tiles are painted onto. mypic keeps the decoded source image.
        ' 32bppRgb is black like 24bppRgb, and Mono's libgdiplus draws it, which it does not do
        ' for a 24bppRgb bitmap.
        mybmp = New Bitmap(mypic.Width, mypic.Height, System.Drawing.Imaging.PixelFormat.Format32bppRgb)

        ' The Double quotient is rounded on assignment, so a width of 802 gives 200.
        bsx = mybmp.Width / 4
        bsy = mybmp.Height / 4

        PictureBox1.Image = mybmp

        PictureBox1.Width = mybmp.Width
        PictureBox1.Height = mybmp.Height

        Me.Width = PictureBox1.Width + 32
        Me.Height = PictureBox1.Height + 32
        dev.Dispose()

    End Sub

    ''' <summary>
    ''' Paints one tile per tick. Block size comes from the score in stage 2 and from scl in stage
    ''' 3; the colour filter (encl) comes from the stage and, in stage 3, the score.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim x, y As Integer

        If stage = 4 Then
            stage = 1
            cx = 0 : cy = 0
            newpic()
        End If

        scaledown = 0
        ' Stopping the timer first keeps further ticks from firing while the modal question dialog
        ' is open.
        Timer1.Enabled = False
        Dim encl As Integer = 0
        Select Case stage
            Case 1
                Dim frm2 As New Question(2, -1)
                frm2.ShowDialog()
                If frm2.myscore > 0 Then scaledown = 64
                If frm2.myscore > 5 Then scaledown = 48
                If frm2.myscore > 10 Then scaledown = 32
                If frm2.myscore > 20 Then scaledown = 16
                If frm2.myscore > 30 Then scaledown = 8
                If frm2.Terminate = True Then Me.Close()
                frm2.Dispose()
            Case 2
                Dim frm2 As New Question(2, -1)
                frm2.ShowDialog()
                encl = 8
                ' Higher scores give smaller blocks and a sharper tile: score 22 passes the >20
                ' test but not >25, so blocks are 16 pixels; score 0 leaves 0 and the tile stays
                ' black.
                If frm2.myscore > 0 Then scaledown = 64
                If frm2.myscore > 5 Then scaledown = 48
                If frm2.myscore > 10 Then scaledown = 32
                If frm2.myscore > 20 Then scaledown = 16
                If frm2.myscore > 25 Then scaledown = 8
                If frm2.myscore > 30 Then scaledown = 4
                If frm2.myscore > 35 Then scaledown = 3
                If frm2.myscore > 40 Then scaledown = 2
                If frm2.myscore > 45 Then scaledown = 1
                If frm2.Terminate = True Then Me.Close()
                frm2.Dispose()
                scl(cx, cy) = scaledown
            Case 3
                Dim frm2 As New Question(2, -1)
                frm2.ShowDialog()
                If frm2.Terminate = True Then Me.Close()
                frm2.Dispose()
                scaledown = 2
                encl = 5
                ' The last passing test wins: score 40 ends at encl 7, then the >=40 test below
                ' can swap in artistic, for example 5, rotating the channels.
                If frm2.myscore > 10 Then scaledown = 1 : encl = 3
                If frm2.myscore > 20 Then scaledown = 1 : encl = 4
                If frm2.myscore > 25 Then scaledown = 1 : encl = 0
                If frm2.myscore > 30 Then scaledown = 1 : encl = 6
                If frm2.myscore > 35 Then scaledown = 1 : encl = 7
                If frm2.myscore > 40 Then scaledown = 1 : encl = 2
                If frm2.myscore > 45 Then encl = 1 : scaledown = 1
                If frm2.myscore >= 40 And artistic <> 1 And artistic >= 0 Then
                    encl = artistic
                End If
                ' Replaces the value computed above, so each tile keeps the block size it got in
                ' stage 2.
                scaledown = scl(cx, cy)

            Case 4
                Me.Text = "Double click for next picture"
        End Select
        If scaledown > 0 Then
            ' Bounds are inclusive, so each tile also covers the first column and row of the next;
            ' the check below skips pixels past the image edge.
            For x = cx * bsx To (cx + 1) * bsx
                For y = cy * bsy To (cy + 1) * bsy
                    If x < mypic.Width And y < mypic.Height Then

                        ' Snaps to the top-left of the block: with blocks of 16, x = 37 gives
                        ' Int(2.3125) = 2, so pixel 32 is sampled.
                        Dim useX As Integer = Int(x / scaledown) * scaledown
                        Dim useY As Integer = Int(y / scaledown) * scaledown

                        Dim mycol As Color
                        mycol = mypic.GetPixel(useX, useY)
                        ' encl 0 is grey from green, 2 and 4 pull red and blue halfway toward
                        ' green, 3 swaps red and blue, 5 rotates channels, 6 and 7 posterize, 8 is
                        ' posterized grey; 1 keeps the colour unchanged.
                        If encl = 0 Then
                            mycol = Color.FromArgb(mycol.G, mycol.G, mycol.G)

                        End If
                        If encl = 2 Then
                            mycol = Color.FromArgb(CInt((CSng(mycol.G) + CSng(mycol.R)) / 2), mycol.G, CInt((CSng(mycol.G) + CSng(mycol.B)) / 2))
                        End If
                        If encl = 3 Then
                            mycol = Color.FromArgb(mycol.B, mycol.G, mycol.R)
                        End If
                        If encl = 4 Then
                            mycol = Color.FromArgb(CInt((CSng(mycol.G) + CSng(mycol.B)) / 2), mycol.G, CInt((CSng(mycol.G) + CSng(mycol.R)) / 2))
                        End If
                        If encl = 5 Then
                            mycol = Color.FromArgb(mycol.B, mycol.R, mycol.G)
                        End If
                        If encl = 7 Then
                            mycol = Color.FromArgb(threshold2(mycol.R), threshold2(mycol.G), threshold2(mycol.B))

                        End If

                        If encl = 8 Then
                            mycol = Color.FromArgb(threshold2(mycol.G), threshold2(mycol.G), threshold2(mycol.G))

                        End If
                        If encl = 6 Then
                            mycol = Color.FromArgb(threshold(mycol.R), threshold(mycol.G), threshold(mycol.B))
                        End If
                        mybmp.SetPixel(x, y, mycol)
                    End If
                Next y
            Next x

        End If
        cx = cx + 1
        ' Moves to the next row once a tile would start within 8 pixels of the right edge; for an
        ' 800-wide image with 200-pixel tiles, cx = 4 gives 808, so there are four columns.
        If cx * bsx + 8 >= mypic.Width Then cx = 0 : cy = cy + 1
        ' After the final tile both indices are back at 0, so the timer stays off.
        If cx <> 0 Or cy <> 0 Then Timer1.Enabled = True
        If cy * bsy + 8 >= mypic.Height Then
            cx = 0 : cy = 0
            stage = stage + 1
            savescores()
            Timer1.Enabled = False
            Me.Text = "Double click for next stage"

            Dim frmscore As New FrmScore
            frmscore.Show()
        Else
            Me.Text = filename & " - " & cx & "x" & cy & " Stage " & stage

        End If
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Posterizes a channel to three levels; 100 falls in the middle band and becomes 128.
    ''' </summary>
    Private Function threshold(ByVal a As Single)
        If a <= 64 Then a = 0
        If a > 64 And a <= 192 Then a = 128
        If a > 192 Then a = 255
        threshold = a

    End Function
    ''' <summary>
    ''' Posterizes a channel to seven levels; 50 becomes 72 and 100 becomes 120.
    ''' </summary>
    Private Function threshold2(ByVal a As Single)
        If a <= 16 Then a = 0
        If a > 16 And a <= 48 Then a = 24
        If a > 48 And a <= 96 Then a = 72
        If a > 96 And a <= 144 Then a = 120
        If a > 144 And a <= 192 Then a = 168
        If a > 192 And a <= 240 Then a = 216
        If a > 240 Then a = 255

        threshold2 = a

    End Function


    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' Ticks stop after each completed stage and after a new picture loads, so a double-click
    ''' resumes the reveal.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        If Timer1.Enabled = False Then
            Timer1.Enabled = True
        End If
    End Sub

End Class
