' Draws a chart of grid lines, axis labels and one or more plotted lines onto a bitmap that is
' shown in a zooming picture box, and can print the same chart on one landscape page. The
' constructor records every control's default layout in the Header arrays and routes form resizes,
' MainDisp.Data_Change and changes to the nmX and nmY step counts into one resize handler. That
' handler re-fits the picture box, sets Window_X and Window_Y, rebuilds canvas through MakeNumber,
' and then rescales all controls from the saved defaults. Printing overwrites Window_X and
' Window_Y and the print size, and the PrintPage handler redraws canvas at that size. FormClosing
' detaches the handlers that the constructor attached.
Imports System.Drawing.Printing

Public Class SubDisp_Linear

    ''' <summary>
    ''' Pixels per unit of the 1200-unit drawing space along X. Resize sets it from the picture box
    ''' width, and Btn_Print_Click overwrites it with a fixed print value.
    ''' </summary>
    Dim Window_X As Single
    Dim Window_Y As Single
    Dim Form_X As Single
    Dim Form_Y As Single
    ''' <summary>
    ''' Replaced by each MakeNumber call. Both the picture box and the PrintPage handler read
    ''' whichever bitmap it holds at that moment.
    ''' </summary>
    Dim canvas As Bitmap                                                           '--- 描写用キャンバス
    Public CmbData As CmbData
    Dim img As Image
    Private Const MAX_PAGE_COUNT As Integer = 1
    Private _pageNumber As Integer = 0
    Private _copyNumber As Integer = 0
    ''' <summary>
    ''' Canvas size in pixels used by the PrintPage handler. Only Btn_Print_Click sets these fields,
    ''' so printing must go through that handler.
    ''' </summary>
    Private _printWidth As Integer
    Private _printHeight As Integer

    Public Sub New(ByVal cmb As CmbData)
        CmbData = cmb

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します

        '多言語対応
        Me.Text = My.Resources.msg056   'X-Y
        Label1.Text = My.Resources.msg058   'Y axis
        Label2.Text = My.Resources.msg057   'X axis
        Btn_End.Text = My.Resources.msg002  '終了
        Btn_Print.Text = My.Resources.msg061    'プリント


        ' This must run before the first resize. SubDisp_Resize finds each control's saved entry
        ' by name and scales it against the size that SaveSizes_L stores.
        SaveSizes_L(Me)                                                        '--- 各コントロール位置のデフォルト値を保存する
        Header.junban = 0                                                      '--- フォーム順序番号クリア
        Sub_Wid = Me.Size.Width                                                '--- 本フォームのデフォルトの幅を保存
        Sub_Hei = Me.Size.Height                                               '--- 本フォームのデフォルトの高さを保存

        ' With Zoom, the bitmap keeps its aspect ratio when SubDisp_Resize later resizes the box
        ' to a size other than the one it was drawn for.
        pbLinear.SizeMode = PictureBoxSizeMode.Zoom
        pbLinear.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Btn_End.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_Print.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right

        ' A data change or a new step count redraws through the same path as a resize. FormClosing
        ' removes these three handlers, so the events stop calling into the closed form.
        AddHandler MainDisp.Data_Change, AddressOf SubDisp_Linear_Resize
        AddHandler nmX.ValueChanged, AddressOf SubDisp_Linear_Resize
        AddHandler nmY.ValueChanged, AddressOf SubDisp_Linear_Resize
    End Sub

    'フォームクロース時
    Private Sub SubDisp_Linear_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler MainDisp.Data_Change, AddressOf SubDisp_Linear_Resize
        RemoveHandler nmX.ValueChanged, AddressOf SubDisp_Linear_Resize
        RemoveHandler nmY.ValueChanged, AddressOf SubDisp_Linear_Resize
        Header.LinearDispflg = False

    End Sub


    'フォームサイズ変更時
    Private Sub SubDisp_Linear_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' The box is anchored on all four sides, so it grows with the form by fixed margins and
        ' its share of the client area drifts. Once a share leaves the 0.965 to 0.983 width band
        ' or the 0.886 to 0.912 height band, it is snapped back. For example, a 1000 px client
        ' with a 950 px box gives a ratio of 0.95; with the height inside its band, the box
        ' becomes 990 px wide and 0.898 of the client height.
        Dim ratio As Single = pbLinear.ClientRectangle.Width / Me.ClientRectangle.Width
        Dim ratioY As Single = pbLinear.ClientRectangle.Height / Me.ClientRectangle.Height

        If ratio < 0.965 OrElse ratio > 0.983 OrElse ratioY < 0.886 OrElse ratioY > 0.912 Then
            If ratio < 0.965 AndAlso ratioY < 0.886 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.98
                pbLinear.Height = Me.ClientRectangle.Height * 0.898

            ElseIf ratio > 0.983 AndAlso ratioY < 0.886 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.97
                pbLinear.Height = Me.ClientRectangle.Height * 0.91
            ElseIf ratio < 0.965 AndAlso ratioY > 0.912 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.98
                pbLinear.Height = Me.ClientRectangle.Height * 0.898

            ElseIf ratio > 0.983 AndAlso ratioY > 0.912 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.98
                pbLinear.Height = Me.ClientRectangle.Height * 0.898

            ElseIf ratio < 0.965 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.99
                pbLinear.Height = Me.ClientRectangle.Height * 0.898
            ElseIf ratio > 0.983 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.98
                pbLinear.Height = Me.ClientRectangle.Height * 0.898

            ElseIf ratioY < 0.886 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.96
                pbLinear.Height = Me.ClientRectangle.Height * 0.898

            ElseIf ratioY > 0.912 Then
                pbLinear.Width = Me.ClientRectangle.Width * 0.98
                pbLinear.Height = Me.ClientRectangle.Height * 0.898
            Else
                pbLinear.Width = Me.ClientRectangle.Width * 0.974
                pbLinear.Height = Me.ClientRectangle.Height * 0.899
            End If
        End If

        ' The canvas is as large as the box, so 1200 units span the full bitmap. For example, a
        ' 600 px wide box gives Window_X = 0.5, which puts the plot frame between x 75 and 575.
        Window_X = pbLinear.ClientRectangle.Width / 1200
        Window_Y = pbLinear.ClientRectangle.Height / 1200


        pbLinear.Image = Nothing
        ' The chart is drawn for the box size before SubDisp_Resize below rescales the box, and
        ' Zoom mode stretches it to fit.
        MakeNumber(pbLinear.ClientRectangle.Width, pbLinear.ClientRectangle.Height)
        pbLinear.Image = canvas
        ' This rescales every control, including pbLinear, from the defaults saved in the
        ' constructor, then repaints the form.
        SubDisp_Resize()
    End Sub


    ''' <summary>
    ''' Draws the graph into a new canvas of width by height pixels, in a 1200 by 1200 space scaled
    ''' by Window_X and Window_Y. Both axes run from LinearSize_Min to LinearSize_Max, labelled with
    ''' LinearDeg decimals in nmX and nmY steps. SGL (LinearFlag) draws the table points
    ''' (LinearX_Data, LinearY_Data) joined by lines; the ratio models draw one line per channel
    ''' (two with doubleFlag): from Ratio and Bias when RatioFlag is set, reversed by
    ''' nomalReverseFlag, otherwise through (Inposi1, outVal1) and (Inposi2, outVal2).
    ''' </summary>
    Private Sub MakeNumber(ByVal width As Integer, ByVal height As Integer)
        ' A minimized form can give a zero client size. The floor of 1 keeps the Bitmap
        ' constructor from throwing on a zero dimension.
        canvas = New Bitmap(Math.Max(width, 1), Math.Max(height, 1))
        Dim g As Graphics = Graphics.FromImage(canvas)
        Dim fnt As New Font(FontFamily.GenericSansSerif, 9)
        ' The frame spans 150 to 1150 across and 50 to 1100 down. The bottom edge is y0 because
        ' screen Y grows downward, so larger values plot higher. The margins leave room for Y
        ' labels at x = 2 and X labels under y0.
        Dim x0 As Single = 150 * Window_X
        Dim x1 As Single = 1150 * Window_X
        Dim y0 As Single = 1100 * Window_Y
        Dim y1 As Single = 50 * Window_Y
        ' The floor of 1 stops a division by zero when Min equals Max (span 1), or when Max is
        ' below Min.
        Dim span As Single = Math.Max(LinearSize_Max - LinearSize_Min, 1)
        ' This maps v linearly from [Min, Min+span] onto [a, b]. With Min 0, Max 1000 and Window_X
        ' 1, v = 250 lands at 150 + 250 * 1000 / 1000 = 400. Values outside the range land outside
        ' the frame, because nothing clips them.
        Dim px = Function(v As Single, a As Single, b As Single) a + (v - LinearSize_Min) * (b - a) / span
        ' Values are held as integers scaled by 10^LinearDeg. With LinearDeg 2, the value 1234 is
        ' shown as "12.34".
        Dim text = Function(v As Single) (v / 10 ^ LinearDeg).ToString("F" & LinearDeg)

        g.Clear(Color.White)
        ' nmX steps give nmX + 1 vertical lines and labels. With nmX 4, Min 0 and Max 1000, the
        ' labels read 0, 250, 500, 750 and 1000 at x 150, 400, 650, 900 and 1150 when Window_X is
        ' 1.
        For i As Integer = 0 To CInt(nmX.Value)
            Dim x As Single = x0 + i * (x1 - x0) / nmX.Value
            g.DrawLine(Pens.LightGray, x, y0, x, y1)
            g.DrawString(text(LinearSize_Min + span * i / nmX.Value), fnt, Brushes.Green, x - 20, y0 + 4)
        Next
        ' Horizontal lines run from the bottom edge upward. Their labels sit at a fixed 2 px from
        ' the left, shifted up 7 px to centre them on the line.
        For i As Integer = 0 To CInt(nmY.Value)
            Dim y As Single = y0 + i * (y1 - y0) / nmY.Value
            g.DrawLine(Pens.LightGray, x0, y, x1, y)
            g.DrawString(text(LinearSize_Min + span * i / nmY.Value), fnt, Brushes.Blue, 2, y - 7)
        Next
        g.DrawRectangle(Pens.Black, x0, y1, x1 - x0, y0 - y1)

        If LinearFlag Then
            ' The array holds 25 points (0 to 24), so both data tables need at least 25 entries.
            ' DrawLines joins the points in index order, not sorted by X.
            Dim pts(24) As PointF
            For i As Integer = 0 To 24
                pts(i) = New PointF(px(LinearX_Data(i), x0, x1), px(LinearY_Data(i), y0, y1))
            Next
            g.DrawLines(Pens.Blue, pts)
            For Each p As PointF In pts
                g.FillEllipse(Brushes.Red, p.X - 3, p.Y - 3, 6, 6)
            Next
        Else
            For ch As Integer = 0 To If(doubleFlag, 1, 0)
                Dim ya, yb As Single
                If RatioFlag Then
                    ' Ratio is a percentage. With Ratio 50, Bias 100 and a 0 to 1000 range, the
                    ' line runs from 100 at Min to 600 at Max.
                    ya = LinearSize_Min * Ratio(ch) / 100 + Bias(ch)
                    yb = LinearSize_Max * Ratio(ch) / 100 + Bias(ch)
                    If nomalReverseFlag(ch) Then
                        ' This mirrors the value about the middle of the range. The example above
                        ' becomes 900 to 400, so the slope changes sign.
                        ya = LinearSize_Min + LinearSize_Max - ya
                        yb = LinearSize_Min + LinearSize_Max - yb
                    End If
                Else
                    ' When both input positions are equal, the divisor falls back to 1 to avoid
                    ' division by zero. Points (0, 0) and (500, 1000) give a slope of 2, so over 0
                    ' to 1000 the line runs from 0 to 2000 and leaves the top of the frame.
                    Dim slope As Single = (outVal2(ch) - outVal1(ch)) / If(Inposi2(ch) = Inposi1(ch), 1, Inposi2(ch) - Inposi1(ch))
                    ya = outVal1(ch) + (LinearSize_Min - Inposi1(ch)) * slope
                    yb = outVal1(ch) + (LinearSize_Max - Inposi1(ch)) * slope
                End If
                g.DrawLine(If(ch = 0, Pens.Red, Pens.Magenta), x0, px(ya, y0, y1), x1, px(yb, y0, y1))
            Next
        End If
        g.Dispose()
    End Sub

#Region "リサイズ処理"
    ''' <summary>
    ''' Each nesting level has its own Header array and running index, and the index keeps counting
    ''' across siblings, so entries are stored in traversal order. This walk records four levels:
    ''' the container's children down to their great-grandchildren.
    ''' </summary>
    Private Sub SaveSizes_L(ByVal container As Control)
        Dim No1 As Integer = 0
        Dim No2 As Integer = 0
        Dim No3 As Integer = 0
        Dim No4 As Integer = 0


        For Each ctl1 As Control In container.Controls
            With Header.SubFrm(No1)
                .Left = ctl1.Left
                .Top = ctl1.Top
                .Width = ctl1.Width
                .Height = ctl1.Height
                .FontSize = ctl1.Font.Size
                .FontName = ctl1.Font.Name
                .FontStyle = ctl1.Font.Style
                .Name = ctl1.Name
            End With
            If ctl1.HasChildren Then
                For Each ctl2 As Control In ctl1.Controls
                    With Header.SubFrm_HasChi1(No2)
                        .Left = ctl2.Left
                        .Top = ctl2.Top
                        .Width = ctl2.Width
                        .Height = ctl2.Height
                        .FontSize = ctl2.Font.Size
                        .FontName = ctl2.Font.Name
                        .FontStyle = ctl2.Font.Style
                        .Name = ctl2.Name
                        If ctl2.HasChildren Then
                            For Each ctl3 As Control In ctl2.Controls
                                With Header.SubFrm_HasChi2(No3)
                                    .Left = ctl3.Left
                                    .Top = ctl3.Top
                                    .Width = ctl3.Width
                                    .Height = ctl3.Height
                                    .FontSize = ctl3.Font.Size
                                    .FontName = ctl3.Font.Name
                                    .FontStyle = ctl3.Font.Style
                                    .Name = ctl3.Name
                                    If ctl3.HasChildren Then
                                        For Each ctl4 As Control In ctl3.Controls
                                            With Header.SubFrm_HasChi3(No4)
                                                .Left = ctl4.Left
                                                .Top = ctl4.Top
                                                .Width = ctl4.Width
                                                .Height = ctl4.Height
                                                .FontSize = ctl4.Font.Size
                                                .FontName = ctl4.Font.Name
                                                .FontStyle = ctl4.Font.Style
                                                .Name = ctl4.Name
                                                If ctl4.HasChildren Then

                                                End If
                                                No4 = No4 + 1
                                            End With
                                        Next
                                    End If
                                    No3 = No3 + 1
                                End With
                            Next
                        End If
                        No2 = No2 + 1
                    End With
                Next
            End If
            No1 = No1 + 1
        Next
        ' This stored size is the 1.0 baseline for the scale factors in SubDisp_Resize.
        Header.Sub_Wid = container.Width
        Header.Sub_Hei = container.Height
    End Sub


    Private Sub SubDisp_Resize()
        Dim i1 As Integer = 0
        Dim Font_x As Single
        Dim Disp_Font As Font
        ' The scales are the current form size over the saved default. The font scale weights
        ' height 3 to 1 over width. For a form 1.5 times as wide and 1.2 times as tall, (1.2 * 15
        ' + 1.5 * 5) / 20 = 1.275, so a 9 pt font becomes Fix(11.475) = 11.
        Sub_x_scale = Me.Width / Sub_Wid
        Sub_y_scale = Me.Height / Sub_Hei
        Dim Sub_wh_scale = (Sub_y_scale * 15 + 5 * Sub_x_scale) / 20

        Me.SuspendLayout()
        For Each ctl1 As Control In Me.Controls
            i1 = 0
            ' This is a linear search by name, so every control present now must have a saved
            ' entry under the same name at the same nesting level.
            Do While ctl1.Name <> Header.SubFrm(i1).Name
                i1 = i1 + 1
            Loop
            With Header.SubFrm(i1)
                ctl1.Left = CInt(Sub_x_scale * .Left)
                ctl1.Top = CInt(Sub_y_scale * .Top)
                ctl1.Width = CInt(Sub_x_scale * .Width)
                ctl1.Height = CInt(Sub_y_scale * .Height)
                ' Fix truncates to whole points. Top-level fonts are held between 3 and 28, the
                ' two buttons are capped at 20, and nmX and nmY are capped at 20 while their
                ' scaled height is under 35.
                Font_x = Fix(.FontSize * Sub_wh_scale)
                If Font_x > 28 Then
                    Font_x = 28
                End If
                If Font_x < 3 Then Font_x = 3
                If .Name = "Btn_Print" OrElse .Name = "Btn_End" Then
                    If Font_x > 20 Then Font_x = 20 'Btn
                End If
                If .Name = "nmX" OrElse .Name = "nmY" Then
                    If (Sub_y_scale * .Height) < 35 AndAlso Font_x > 20 Then Font_x = 20
                End If
                Disp_Font = New Font(Header.SubFrm(i1).FontName, Font_x, Header.SubFrm(i1).FontStyle)
                ctl1.Font = Disp_Font

                If ctl1.HasChildren Then
                    For Each ctl2 As Control In ctl1.Controls
                        i1 = 0
                        Do While ctl2.Name <> Header.SubFrm_HasChi1(i1).Name
                            i1 = i1 + 1
                        Loop
                        With Header.SubFrm_HasChi1(i1)
                            ctl2.Left = CInt(Sub_x_scale * .Left)
                            ctl2.Top = CInt(Sub_y_scale * .Top)
                            ctl2.Width = CInt(Sub_x_scale * .Width)
                            ctl2.Height = CInt(Sub_y_scale * .Height)
                            ' The second and third levels get only the lower limit of 3 points.
                            Font_x = Fix(.FontSize * Sub_wh_scale)
                            If Font_x < 3 Then Font_x = 3
                            Disp_Font = New Font(Header.SubFrm_HasChi1(i1).FontName, Font_x, Header.SubFrm_HasChi1(i1).FontStyle)
                            ctl2.Font = Disp_Font
                            If ctl2.HasChildren Then
                                For Each ctl3 As Control In ctl2.Controls
                                    i1 = 0
                                    Do While ctl3.Name <> Header.SubFrm_HasChi2(i1).Name
                                        i1 = i1 + 1
                                    Loop
                                    With Header.SubFrm_HasChi2(i1)
                                        ctl3.Left = CInt(Sub_x_scale * .Left)
                                        ctl3.Top = CInt(Sub_y_scale * .Top)
                                        ctl3.Width = CInt(Sub_x_scale * .Width)
                                        ctl3.Height = CInt(Sub_y_scale * .Height)
                                        Font_x = Fix(.FontSize * Sub_wh_scale)
                                        If Font_x < 3 Then Font_x = 3
                                        Disp_Font = New Font(Header.SubFrm_HasChi2(i1).FontName, Font_x, Header.SubFrm_HasChi2(i1).FontStyle)
                                        ctl3.Font = Disp_Font

                                        If ctl3.HasChildren Then
                                            For Each ctl4 As Control In ctl3.Controls
                                                i1 = 0
                                                Do While ctl4.Name <> Header.SubFrm_HasChi3(i1).Name
                                                    i1 = i1 + 1
                                                Loop
                                                With Header.SubFrm_HasChi3(i1)
                                                    ctl4.Left = CInt(Sub_x_scale * .Left)
                                                    ctl4.Top = CInt(Sub_y_scale * .Top)
                                                    ctl4.Width = CInt(Sub_x_scale * .Width)
                                                    ctl4.Height = CInt(Sub_y_scale * .Height)
                                                    ' The fourth and fifth levels are capped at 12.5
                                                    ' points as well as floored at 3.
                                                    Font_x = Fix(.FontSize * Sub_wh_scale)
                                                    If Font_x > 12.5 Then Font_x = 12.5
                                                    If Font_x < 3 Then Font_x = 3
                                                    Disp_Font = New Font(Header.SubFrm_HasChi3(i1).FontName, Font_x, Header.SubFrm_HasChi3(i1).FontStyle)
                                                    ctl4.Font = Disp_Font
                                                    If ctl4.HasChildren Then
                                                        For Each ctl5 As Control In ctl4.Controls
                                                            i1 = 0
                                                            Do While ctl5.Name <> Header.SubFrm_HasChi4(i1).Name
                                                                i1 = i1 + 1
                                                            Loop
                                                            With Header.SubFrm_HasChi4(i1)
                                                                ctl5.Left = CInt(Sub_x_scale * .Left)
                                                                ctl5.Top = CInt(Sub_y_scale * .Top)
                                                                ctl5.Width = CInt(Sub_x_scale * .Width)
                                                                ctl5.Height = CInt(Sub_y_scale * .Height)
                                                                Font_x = Fix(.FontSize * Sub_wh_scale)
                                                                If Font_x > 12.5 Then Font_x = 12.5
                                                                If Font_x < 3 Then Font_x = 3
                                                                Disp_Font = New Font(Header.SubFrm_HasChi4(i1).FontName, Font_x, Header.SubFrm_HasChi4(i1).FontStyle)
                                                                ctl5.Font = Disp_Font
                                                                If ctl5.HasChildren Then

                                                                End If
                                                            End With
                                                        Next
                                                    End If
                                                End With
                                            Next
                                        End If
                                    End With
                                Next
                            End If
                        End With
                    Next
                End If
            End With
        Next
        ' Layout was suspended while every control changed bounds and font, so it resumes once
        ' here. Refresh then repaints the form.
        Me.ResumeLayout()
        Me.Refresh()
    End Sub

#End Region

    '終了ボタン
    Private Sub Btn_End_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_End.Click
        Me.Close()
    End Sub


    'プリントボタン
    Private Sub Btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Print.Click

        ' A fresh PrinterSettings makes the dialog open on the default printer each time instead
        ' of the previous choice.
        Me.PrintDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings()
        img = Nothing
        Threading.Thread.Sleep(50)
        img = Me.canvas

        Threading.Thread.Sleep(50)

        Dim ret As DialogResult = Me.PrintDialog.ShowDialog()
        If ret = DialogResult.OK Then


            Me.PrintDocument1.PrinterSettings = PrintDialog.PrinterSettings
            ' The PrintPage handler renders the chart into a 1000 by 700 bitmap.
            _printWidth = 1000
            _printHeight = 700

            ' These values fit the 1200-unit frame inside 1000 by 700: the right edge falls at
            ' 1150 * 0.82 = 943, and the bottom at 1100 * 0.5466667, about 601, leaving room for
            ' the X labels. They stay in force until the next resize recomputes them.
            Window_X = 0.82
            Window_Y = 0.5466667

            ' With a landscape page and zero margins, e.MarginBounds in the PrintPage handler
            ' covers the whole page area.
            PrintDocument1.DefaultPageSettings.Landscape = True
            Me.PrintDocument1.DefaultPageSettings.Margins.Top = 0
            Me.PrintDocument1.DefaultPageSettings.Margins.Bottom = 0
            Me.PrintDocument1.DefaultPageSettings.Margins.Left = 0
            Me.PrintDocument1.DefaultPageSettings.Margins.Right = 0

            ' Print raises PrintPage on this thread before it returns.
            Me.PrintDocument1.Print()

        End If

    End Sub

    ''' <summary>
    ''' The chart is redrawn at the print size with the Window values set by the button, so canvas
    ''' now holds the print bitmap. The picture box keeps showing the bitmap it was given before.
    ''' DrawImage stretches the bitmap to MarginBounds without keeping its 10 to 7 shape, and
    ''' HasMorePages False ends the job after one page.
    ''' </summary>
    Private Sub Printdocument1_Print(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' The page image is 1000 wide by 700 high, which suits the landscape page.
        MakeNumber(_printWidth, _printHeight)
        Threading.Thread.Sleep(50)
        img = Me.canvas

        Threading.Thread.Sleep(50)
        e.Graphics.DrawImage(img, e.MarginBounds)
        e.HasMorePages = False

    End Sub
End Class
