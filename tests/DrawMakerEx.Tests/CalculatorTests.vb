Imports DrawMakerEx.My

''' <summary>
''' Each test drives S002_開數模數換算機 through its text boxes and Button1, then reads the piece count
''' from Label2.
''' </summary>
Public Class CalculatorTests

    ''' <summary>開數模數換算機: 全紙 31 × 43 吋,由選單開啟,按計算得到可排數量。</summary>
    <Fact>
    Public Sub CountsPiecesOnTheSheetFromTheMenu()
        Dim calc As S002_開數模數換算機 = OpenEntry(MyProject.Forms.A000_IconMain, "開數模數換算機")
        Try
            Assert.Equal("31", calc.Text1_0.Text)
            Assert.Equal("43", calc.Text1_1.Text)
            ' 10 × 15: 直放 6 + 2,轉向 8 + 0,平手時取轉向。
            calc.Text1_2.Text = "10" : calc.Text1_3.Text = "15"
            calc.Button1.PerformClick()
            Assert.Equal("8", calc.Label2.Text)
            ' 15 × 21: 直放 4 勝過轉向 2。
            calc.Text1_2.Text = "15" : calc.Text1_3.Text = "21"
            calc.Button1.PerformClick()
            Assert.Equal("4", calc.Label2.Text)
        Finally
            calc.Close()
        End Try
        ' Closing the calculator must leave the main icon window it was opened from still visible.
        Assert.True(MyProject.Forms.A000_IconMain.Visible)
    End Sub

    <Fact>
    Public Sub EmptySizeSaysZero()
        Dim calc As New S002_開數模數換算機
        calc.Show()
        Try
            calc.Text1_2.Text = ""
            ' With the size field blank, Button1 must raise exactly one message, "值為零", and
            ' nothing else.
            Assert.Equal({"值為零"}, Messages(Sub() calc.Button1.PerformClick()))
        Finally
            calc.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UnitChoosesTheSheetPreset()
        Dim calc As New S002_開數模數換算機
        calc.Show()
        Try
            calc.Combo2.Text = "cm"
            ' Choosing "cm" swaps in the cm sheet preset in place of the 31 × 43 inch default and
            ' relabels the unit.
            Assert.Equal("78.9", calc.Text1_0.Text)
            Assert.Equal("109.5", calc.Text1_1.Text)
            Assert.Equal("cm", calc.Label1_5.Text)
            ' 0.5 cm 見方: 157 × 219 片,超過 32767。
            calc.Text1_2.Text = "0.5" : calc.Text1_3.Text = "0.5"
            calc.Button1.PerformClick()
            ' 78.9 / 0.5 gives 157 whole pieces across and 109.5 / 0.5 gives 219 down, so 157 ×
            ' 219 = 34383. That is above the 16-bit limit of 32767, so the count has to survive a
            ' value that wide.
            Assert.Equal("34383", calc.Label2.Text)
        Finally
            calc.Close()
        End Try
    End Sub

End Class
