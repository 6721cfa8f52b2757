''' <summary>
''' A Windows Forms tool that works out how many pieces of a given size can be cut from a printing
''' sheet, and sketches the chosen layout. The sheet size comes from two text boxes, which the combo
''' boxes can fill from presets, and the piece size comes from two more. 分析 calls 垂直法模數 on the sheet
''' both as given and turned, each with a second pass over the leftover strip. It keeps the layout
''' with more pieces, shows the count in Label2 and draws it on Picture2. IsLoaded is set in Load
''' and gates the change handlers, so analysis runs only once the form is up. Closing the form shows
''' A000_IconMain again.
''' </summary>
Friend Class S002_開數模數換算機
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Stays False until Load runs, so TextChanged events raised before then return early instead
	''' of analysing.
	''' </summary>
	Dim IsLoaded As Boolean



#Region "分析"
    ''' <summary>
    ''' Builds two candidate layouts: the sheet as entered, and the sheet turned by swapping its
    ''' sides. Each candidate is a main grid plus one extra grid fitted into the wider leftover
    ''' strip. The candidate with the larger total is kept, and both its grids are drawn with the
    ''' sheet scaled into Picture2.
    ''' </summary>
    Public Sub 分析()

        Dim s As Graphics
        ' Drawing done through CreateGraphics is not kept by the control, so the sketch lasts only
        ' until Picture2 next repaints.
        s = Picture2.CreateGraphics

        Dim T As Single
        Dim C_pen As New Pen(Color.Blue, 2)

        Dim PeW, PeH As Single
        Dim PaperWidth, PaperHeight As Single

        Dim W_Rem, H_Rem As Single
        Dim W_Remainder, H_Remainder As Single
        Dim i, j As Single

        PaperWidth = Val(Text1_0.Text)
        PaperHeight = Val(Text1_1.Text)
        PeW = Val(Text1_2.Text)
        PeH = Val(Text1_3.Text)

        ' A zero or non-numeric entry (Val gives 0) clears the sketch and stops, so no division by
        ' zero reaches 垂直法模數.
        If PaperWidth = 0 Or PeW = 0 Or PaperHeight = 0 Or PeH = 0 Then
            MsgBox("值為零")
            Call s.Clear(Color.White)
            Exit Sub
        End If

        Dim 一裁數, 二裁數, 三裁數, 四裁數 As Integer
        Dim 甲裁數, 乙裁數 As Integer
        Dim W_Model, H_Model As Short
        Dim W1_Model, H1_Model, W2_Model, H2_Model As Short
        Dim W3_Model, H3_Model, W4_Model, H4_Model As Short
        Dim W甲, H甲, W乙, H乙 As Short

        Dim reverse, Reverse2 As Boolean
        一裁數 = 垂直法模數(PaperWidth, PaperHeight, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
        W_Rem = W_Remainder : H_Rem = H_Remainder
        W1_Model = W_Model : H1_Model = H_Model

        二裁數 = 0
        ' When both remainders are zero the grid fills the sheet exactly and there is no strip to
        ' fill.
        If W_Rem = 0 And H_Rem = 0 Then
            二裁數 = 0 : W2_Model = 0 : H2_Model = 0
        Else

            ' Worked case: sheet 27×30, piece 10×7 gives a main grid of 2×4 = 8 with remainders 7
            ' and 2. Since 7 ≥ 2, the strip is the right-hand column, 7 wide and 30 tall. 甲 tries
            ' (7, 30) and gets 0 across; 乙 tries the strip lying down as (30, 7) and gets 3×1 = 3.
            If W_Rem >= H_Rem Then
                'check sizes
                甲裁數 = 垂直法模數(W_Rem, PaperHeight, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
                W甲 = W_Model : H甲 = H_Model
                乙裁數 = 垂直法模數(PaperHeight, W_Rem, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
                W乙 = W_Model : H乙 = H_Model

                ' Ties go to 乙 because the test is strict. reverse only records where the strip
                ' lies, right of the main grid here, and not which of the two won.
                If 甲裁數 > 乙裁數 Then
                    二裁數 = 甲裁數 : W2_Model = W甲 : H2_Model = H甲
                    reverse = True
                Else
                    二裁數 = 乙裁數 : W2_Model = W乙 : H2_Model = H乙
                    reverse = True
                End If
            Else
                'check sizes
                甲裁數 = 垂直法模數(PaperWidth, H_Rem, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
                W甲 = W_Model : H甲 = H_Model
                乙裁數 = 垂直法模數(H_Rem, PaperWidth, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
                W乙 = W_Model : H乙 = H_Model

                If 甲裁數 > 乙裁數 Then
                    二裁數 = 甲裁數 : W2_Model = W甲 : H2_Model = H甲
                    reverse = False
                Else
                    二裁數 = 乙裁數 : W2_Model = W乙 : H2_Model = H乙
                    reverse = False
                End If

            End If
        End If
        三裁數 = 垂直法模數(PaperHeight, PaperWidth, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
        W_Rem = W_Remainder : H_Rem = H_Remainder

        W3_Model = W_Model : H3_Model = H_Model

        四裁數 = 0
        If W_Rem = 0 And H_Rem = 0 Then
            四裁數 = 0 : W4_Model = 0 : H4_Model = 0
        ElseIf H_Rem >= W_Rem Then
            'check sizes
            甲裁數 = 垂直法模數(PaperHeight, H_Rem, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
            W甲 = W_Model : H甲 = H_Model
            乙裁數 = 垂直法模數(H_Rem, PaperHeight, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
            W乙 = W_Model : H乙 = H_Model

            If 甲裁數 > 乙裁數 Then
                四裁數 = 甲裁數 : W4_Model = W甲 : H4_Model = H甲
                Reverse2 = True
            Else
                四裁數 = 乙裁數 : W4_Model = W乙 : H4_Model = H乙
                Reverse2 = True
            End If
        Else

            'check sizes
            甲裁數 = 垂直法模數(PaperWidth, W_Rem, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
            W甲 = W_Model : H甲 = H_Model
            乙裁數 = 垂直法模數(W_Rem, PaperWidth, PeW, PeH, W_Model, H_Model, W_Remainder, H_Remainder)
            W乙 = W_Model : H乙 = H_Model

            If 甲裁數 > 乙裁數 Then
                四裁數 = 甲裁數 : W4_Model = W甲 : H4_Model = H甲
                Reverse2 = False
            Else
                四裁數 = 乙裁數 : W4_Model = W乙 : H4_Model = H乙
                Reverse2 = False
            End If
        End If

        '計算正反為何種尺寸。
        Dim R1, R2, R3, R4 As Integer
        Dim Rr1, Rr2 As Single
        Dim R_Reverse As Boolean

        ' On equal totals the turned layout is kept. For 27×30 with 10×7, the first side gives 8 +
        ' 3 = 11, the turned one gives 3×3 = 9 with a 6-wide strip that fits nothing, so 11 wins.
        If (一裁數 + 二裁數) > (三裁數 + 四裁數) Then
            R1 = W1_Model
            R2 = H1_Model
            Rr1 = PeW
            Rr2 = PeH
            R3 = W2_Model
            R4 = H2_Model
            R_Reverse = reverse
        Else
            ' The turned counts are mapped back onto the unturned sheet frame. Columns come from
            ' H3 with cell width PeH, and rows from W3 with cell height PeW.
            R1 = H3_Model
            R2 = W3_Model
            Rr1 = PeH
            Rr2 = PeW
            ' The second-block loops take R3 as its row count and R4 as its column count.
            R4 = W4_Model
            R3 = H4_Model
            R_Reverse = Reverse2
        End If

        ' The shown count is R1*R2 + R3*R4, in Integer so that it may pass 32767.
        Label2.Text = CStr(R1 * R2 + R3 * R4)

        ' Scale in pixels per unit, first chosen to fit the height with 20 pixels spare. With a
        ' 320-high box and a 30-high sheet, T = 10. If 27×10 is wider than Picture2.Width−10, the
        ' width decides instead.
        T = (Picture2.Height - 20) / Val(Text1_1.Text)
        If Val(Text1_0.Text) * T > (Picture2.Width - 10) Then
            T = Picture2.Width / Val(Text1_0.Text)
        End If
        Dim bb As Short
        ' Margin in pixels between the box edge and the sheet outline.
        bb = 5

        '畫空白的四方
        Call s.Clear(Color.White)
        Call s.DrawRectangle(C_pen, bb, bb, PaperWidth * T, PaperHeight * T)
        C_pen.Color = Color.SandyBrown

        Dim W_r, WAR As Single
        i = 0
        W_r = Rr1
        j = 0

        '第一塊
        Dim ic, jc As Short
        ' R2 rows of R1 cells, each Rr1 wide and Rr2 tall. A zero count skips the loop and draws
        ' nothing.
        For jc = 1 To R2
            i = 0
            For ic = 1 To R1
                Call s.DrawRectangle(C_pen, bb + i * T, bb + j * T, W_r * T, Rr2 * T)
                i = i + W_r
            Next ic
            j = j + Rr2
        Next jc

        '第二塊 -- if has it
        If R_Reverse = True Then
            Dim a1, a2, a3, a4 As Single
            ' The strip starts at the right edge of the first block, R1×Rr1 units in. In the
            ' example that is 2×10 = 20, leaving 3 rows of one cell, each 7 wide and 10 tall.
            WAR = R1 * Rr1
            j = 0 : W_r = Rr2
            For jc = 1 To R3
                i = 0
                For ic = 1 To R4
                    a1 = (WAR * T) + bb + (i * T) : a2 = bb + (j * T)
                    ' Second-block cells are always drawn with the piece turned, Rr2 wide and Rr1
                    ' tall.
                    a3 = W_r * T : a4 = Rr1 * T
                    Call s.DrawRectangle(C_pen, a1, a2, a3, a4)
                    i = i + W_r
                Next ic
                j = j + Rr1
            Next jc
        Else
            Dim a1, a2, a3, a4 As Single
            ' Here the strip starts below the first block, R2×Rr2 units down.
            WAR = R2 * Rr2
            j = 0 : W_r = Rr2
            For jc = 1 To R3
                i = 0
                For ic = 1 To R4
                    a1 = bb + (i * T) : a2 = (WAR * T) + bb + (j * T)
                    a3 = W_r * T : a4 = Rr1 * T
                    Call s.DrawRectangle(C_pen, a1, a2, a3, a4)
                    i = i + W_r
                Next ic
                j = j + Rr1
            Next jc
        End If
        '----------------------
        C_pen.Dispose()
        s.Dispose()
    End Sub
#End Region

	Private Sub Picture2_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs)
	End Sub
	
	Private Sub Picture1_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs)
	End Sub
	
	''' <summary>
	''' Fits the piece upright into the given area with no rotation. The piece count is
	''' Int(PaperWidth/PeW) × Int(PaperHeight/PeH). The two grid counts and the leftover width and
	''' height go back through the ByRef arguments. For 27×30 with 10×7 it returns 2×4 = 8 with
	''' remainders 7 and 2. A zero argument returns 0 and leaves every ByRef output as it was.
	''' </summary>
	Public Function 垂直法模數(ByRef PaperWidth As Single, ByRef PaperHeight As Single, ByRef PeW As Single, ByRef PeH As Single, ByRef W_model As Short, ByRef H_model As Short, ByRef W_Remainder As Single, ByRef H_Remainder As Single) As Integer
		'作法： 寬/寬當模數，寬/長 餘數為長 作為  長高作計算參數
		'       長/長當模數，長/寬 餘數為寬 作為  長寬作計算參數
		
		
		'#--	寬  ｜ 長
		'A_dim寬/寬當模數, 長/長當模數'
		'(A_dim得到長高值)
		'B_dim寬/長當模數, 長/寬當模數'
		'(B_dim得到長寬值)
		
		Dim thisR As Integer, thisR1 As Short
		
		thisR = 0
		thisR1 = PaperWidth Mod PeW
		If (PaperHeight = 0 Or PeH = 0 Or PaperWidth = 0 Or PeW = 0) Then '如果兩個或任何一個為零，則傳回值為0。
			Exit Function
		End If
		
		W_model = Int(PaperWidth / PeW) '算出寬的倍數
		W_Remainder = PaperWidth - (PeW * W_model) '算出寬的餘數
		
		' thisR1 is a Short, so the Single Mod result is rounded to a whole number before the
		' test. Only when it rounds to zero is H_Remainder forced to 0 rather than worked out.
		thisR1 = PaperHeight Mod PeH
		If thisR1 <> 0 Then
			H_model = Int(PaperHeight / PeH)
			H_Remainder = PaperHeight - (PeH * H_model)
		Else
			H_model = Int(PaperHeight / PeH)
			H_Remainder = 0
		End If
		
		' Widened to Integer first, as Short times Short would overflow above 32767 pieces.
		thisR = CInt(W_model) * H_model
		垂直法模數 = thisR
	End Function
	
	''' <summary>
	''' Fills the sheet width and height from the size chosen in Combo1 and the unit in Combo2. A
	''' unit that matches none of the three choices leaves the text unchanged.
	''' </summary>
	Public Sub 紙張尺寸()
		'選擇紙張
		Dim KK As String
		KK = Combo1.Text
		If KK = "全紙" Then
			Text1_0.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			Text1_1.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			
			Dim 單位 As String
			單位 = Combo2.Text
			' Two of the unit names come from the project resources, so the comparison depends on
			' Combo2 holding exactly those resource strings.
			If 單位 = My.Resources.吋 Then
				' Each assignment raises Text1_0 or Text1_1 TextChanged, so after Load the
				' analysis runs once with the new width and the old height, then again with both
				' new.
				Text1_0.Text = "31"
				Text1_1.Text = "43"
			ElseIf 單位 = My.Resources.寸 Then 
				Text1_0.Text = "26"
				Text1_1.Text = "36"
			ElseIf 單位 = "cm" Then 
				Text1_0.Text = "78.9"
				Text1_1.Text = "109.5"
			End If
		ElseIf KK = "菊版" Then 
			Text1_0.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			Text1_1.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			
			Dim 單位 As String
			單位 = Combo2.Text
			If 單位 = My.Resources.吋 Then
				Text1_0.Text = "25"
				Text1_1.Text = "35"
			ElseIf 單位 = My.Resources.寸 Then 
				Text1_0.Text = "21"
				Text1_1.Text = "29.4"
			ElseIf 單位 = "cm" Then 
				Text1_0.Text = "63.6"
				Text1_1.Text = "89.1"
			End If
		ElseIf KK = "小菊版" Then 
			Text1_0.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			Text1_1.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			Dim 單位 As String
			單位 = Combo2.Text
			If 單位 = My.Resources.吋 Then
				Text1_0.Text = "24.5"
				Text1_1.Text = "34.5"
			ElseIf 單位 = My.Resources.寸 Then 
				Text1_0.Text = "20.6"
				Text1_1.Text = "29"
			ElseIf 單位 = "cm" Then 
				Text1_0.Text = "62.4"
				Text1_1.Text = "87.8"
			End If
		ElseIf KK = "大版" Then 
			Text1_0.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			Text1_1.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
			Dim 單位 As String
			單位 = Combo2.Text
			If 單位 = My.Resources.吋 Then
				Text1_0.Text = "35"
				Text1_1.Text = "47"
			ElseIf 單位 = My.Resources.寸 Then 
				Text1_0.Text = "29.4"
				Text1_1.Text = "39.5"
			ElseIf 單位 = "cm" Then 
				Text1_0.Text = "89.1"
				Text1_1.Text = "119.6"
			End If
		ElseIf KK = "自訂" Then 
			' The custom choice only recolours the boxes and keeps whatever sizes they already
			' hold.
			Text1_0.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483643)
			Text1_1.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483643)
		End If
	End Sub
	
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		紙張尺寸()
    End Sub

    ''' <summary>
    ''' Would swallow every keystroke, but no event is wired to it or to Combo2_KeyPress.
    ''' </summary>
    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        紙張尺寸()
        Label1_5.Text = Combo2.Text
    End Sub
	
    Private Sub Combo2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		' Same as Combo1_KeyPress: the key becomes Chr(0) and is marked handled.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub 開數模數換算機FRM_CursorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.CursorChanged
	End Sub

    Private Sub frm開數模數換算機_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' IsLoaded is set before 紙張尺寸, so the preset values it writes already trigger a first
        ' analysis through the TextChanged handlers.
        IsLoaded = True
        紙張尺寸()
    End Sub

    Private Sub frm開數模數換算機_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    End Sub

    Private Sub frm開數模數換算機_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
    End Sub

    Private Sub Picture2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub _Text1_0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub _Command1_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub _Text1_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub _Command1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub 開數模數計算機frm_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close, including the one from Button2, brings the main form back.
        A000_IconMain.Show()
    End Sub

    Private Sub 開數模數計算機frm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        A000_IconMain.Show()
        ' Close raises FormClosing, which calls A000_IconMain.Show a second time.
        Me.Close()
    End Sub

    Private Sub _Command1_0_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        分析()
    End Sub

    Private Sub Text1_0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1_0.KeyPress

    End Sub

    Private Sub Text1_0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1_0.TextChanged
        ' Editing the sheet width re-runs the analysis at once.
        If Not IsLoaded Then Exit Sub
        分析()
    End Sub

    Private Sub Combo1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo1.Click

    End Sub

    Private Sub Combo1_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo1.SelectedIndexChanged

    End Sub

    Private Sub Text1_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1_1.TextChanged
        If Not IsLoaded Then Exit Sub
        分析()
    End Sub

    Private Sub Combo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo2.Click
        ' The body runs only while IsLoaded is still False; after Load, unit changes go through
        ' Combo2_TextChanged.
        If IsLoaded Then Exit Sub
        紙張尺寸()
        Label1_5.Text = Combo2.Text
        分析()
    End Sub

    Private Sub Combo2_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo2.SelectedIndexChanged

    End Sub

    Private Sub Text1_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsLoaded Then Exit Sub
        分析()
    End Sub

    Private Sub Text1_3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsLoaded Then Exit Sub
        分析()
    End Sub

    Private Sub Combo2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo2.TextChanged
        ' Label1_5 is set after 紙張尺寸 and before the final 分析, so the unit label matches the sizes
        ' just written.
        If Not IsLoaded Then Exit Sub
        紙張尺寸()
        Label1_5.Text = Combo2.Text
        分析()
    End Sub

    Private Sub Combo1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo1.TextChanged
        ' Only the custom size lets the user type sheet dimensions; presets lock both boxes. No
        ' explicit 分析 is needed, since changed text from 紙張尺寸 triggers it.
        If IsLoaded Then
            If Combo1.Text = "自訂" Then
                Text1_0.Enabled = True
                Text1_1.Enabled = True
            Else
                Text1_0.Enabled = False
                Text1_1.Enabled = False
            End If
            紙張尺寸()
        End If
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub
End Class
