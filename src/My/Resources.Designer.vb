Namespace My.Resources

    ''' <summary>
    ''' 依名稱讀取 My/Resources.resx 的字串與圖片。
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DrawMakerEx.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Private Function Text(ByVal name As String) As String
            Return ResourceManager.GetString(name, Culture)
        End Function

        Private Function Picture(ByVal name As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(name, Culture), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property 三角盒金字塔型() As String
            Get
                Return Text("三角盒金字塔型")
            End Get
        End Property

        Friend ReadOnly Property 三角盒開放式() As String
            Get
                Return Text("三角盒開放式")
            End Get
        End Property

        Friend ReadOnly Property 上蓋勾插底盒() As String
            Get
                Return Text("上蓋勾插底盒")
            End Get
        End Property

        Friend ReadOnly Property 上蓋插底盒() As String
            Get
                Return Text("上蓋插底盒")
            End Get
        End Property

        Friend ReadOnly Property 上蓋糊底盒() As String
            Get
                Return Text("上蓋糊底盒")
            End Get
        End Property

        Friend ReadOnly Property 下一步() As String
            Get
                Return Text("下一步")
            End Get
        End Property

        Friend ReadOnly Property 內容尺寸() As String
            Get
                Return Text("內容尺寸")
            End Get
        End Property

        Friend ReadOnly Property 公分() As String
            Get
                Return Text("公分")
            End Get
        End Property

        Friend ReadOnly Property 六面盒() As String
            Get
                Return Text("六面盒")
            End Get
        End Property

        Friend ReadOnly Property 印刷紙大() As String
            Get
                Return Text("印刷紙大")
            End Get
        End Property

        Friend ReadOnly Property 吋() As String
            Get
                Return Text("吋")
            End Get
        End Property

        Friend ReadOnly Property 外箱A1型斜邊() As String
            Get
                Return Text("外箱A1型斜邊")
            End Get
        End Property

        Friend ReadOnly Property 外箱A1型斜邊手指孔() As String
            Get
                Return Text("外箱A1型斜邊手指孔")
            End Get
        End Property

        Friend ReadOnly Property 多邊酒盒() As String
            Get
                Return Text("多邊酒盒")
            End Get
        End Property

        Friend ReadOnly Property 寸() As String
            Get
                Return Text("寸")
            End Get
        End Property

        Friend ReadOnly Property 尺寸台紙() As String
            Get
                Return Text("尺寸台紙")
            End Get
        End Property

        Friend ReadOnly Property 尺寸標示() As String
            Get
                Return Text("尺寸標示")
            End Get
        End Property

        Friend ReadOnly Property 屋頂盒() As String
            Get
                Return Text("屋頂盒")
            End Get
        End Property

        Friend ReadOnly Property 展示盒勾插底型() As String
            Get
                Return Text("展示盒勾插底型")
            End Get
        End Property

        Friend ReadOnly Property 展示盒插底型() As String
            Get
                Return Text("展示盒插底型")
            End Get
        End Property

        Friend ReadOnly Property 左右() As String
            Get
                Return Text("左右")
            End Get
        End Property

        Friend ReadOnly Property 延伸尺寸() As String
            Get
                Return Text("延伸尺寸")
            End Get
        End Property

        Friend ReadOnly Property 成品尺寸() As String
            Get
                Return Text("成品尺寸")
            End Get
        End Property

        Friend ReadOnly Property 整體尺寸() As String
            Get
                Return Text("整體尺寸")
            End Get
        End Property

        Friend ReadOnly Property 斜蓋盒勾插底型() As String
            Get
                Return Text("斜蓋盒勾插底型")
            End Get
        End Property

        Friend ReadOnly Property 斜蓋盒插底型() As String
            Get
                Return Text("斜蓋盒插底型")
            End Get
        End Property

        Friend ReadOnly Property 斜蓋盒糊底型() As String
            Get
                Return Text("斜蓋盒糊底型")
            End Get
        End Property

        Friend ReadOnly Property 模() As String
            Get
                Return Text("模")
            End Get
        End Property

        Friend ReadOnly Property 模數() As String
            Get
                Return Text("模數")
            End Get
        End Property

        Friend ReadOnly Property 深度() As String
            Get
                Return Text("深度")
            End Get
        End Property

        Friend ReadOnly Property 無符合印刷機可印尺寸() As String
            Get
                Return Text("無符合印刷機可印尺寸")
            End Get
        End Property

        Friend ReadOnly Property 畚箕盒I() As String
            Get
                Return Text("畚箕盒I")
            End Get
        End Property

        Friend ReadOnly Property 畚箕盒II() As String
            Get
                Return Text("畚箕盒II")
            End Get
        End Property

        Friend ReadOnly Property 確認印刷機尺寸() As String
            Get
                Return Text("確認印刷機尺寸")
            End Get
        End Property

        Friend ReadOnly Property 立方盒() As String
            Get
                Return Text("立方盒")
            End Get
        End Property

        Friend ReadOnly Property 繪製稿件() As String
            Get
                Return Text("繪製稿件")
            End Get
        End Property

        Friend ReadOnly Property 裁切線() As String
            Get
                Return Text("裁切線")
            End Get
        End Property

        Friend ReadOnly Property 裡面的寬度() As String
            Get
                Return Text("裡面的寬度")
            End Get
        End Property

        Friend ReadOnly Property 裡面的深度() As String
            Get
                Return Text("裡面的深度")
            End Get
        End Property

        Friend ReadOnly Property 裡面的高度() As String
            Get
                Return Text("裡面的高度")
            End Get
        End Property

        Friend ReadOnly Property 製稿圖層() As String
            Get
                Return Text("製稿圖層")
            End Get
        End Property

        Friend ReadOnly Property 錐形盒() As String
            Get
                Return Text("錐形盒")
            End Get
        End Property

        Friend ReadOnly Property 開放盒型1() As String
            Get
                Return Text("開放盒型1")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒1() As String
            Get
                Return Text("雙蓋盒1")
            End Get
        End Property

        Friend ReadOnly Property 高度() As String
            Get
                Return Text("高度")
            End Get
        End Property

        Friend ReadOnly Property 高度H() As String
            Get
                Return Text("高度H")
            End Get
        End Property

        Friend ReadOnly Property PIC_三角盒開放式平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_三角盒開放式平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_上掀式黏貼盒() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_上掀式黏貼盒")
            End Get
        End Property

        Friend ReadOnly Property PIC_外箱A1斜邊平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_外箱A1斜邊平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_外箱A1斜邊手指孔平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_外箱A1斜邊手指孔平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_屋頂盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_屋頂盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_展示盒_勾插底平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_展示盒_勾插底平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_展示盒_插底平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_展示盒_插底平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_展示盒_糊底平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_展示盒_糊底平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_畚箕盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_畚箕盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_畚箕盒平面圖型2() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_畚箕盒平面圖型2")
            End Get
        End Property

        Friend ReadOnly Property PIC_袖套右糊() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_袖套右糊")
            End Get
        End Property

        Friend ReadOnly Property PIC_袖套左糊() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_袖套左糊")
            End Get
        End Property

        Friend ReadOnly Property PIC_錐形盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_錐形盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property PIC_開放盒型平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("PIC_開放盒型平面圖")
            End Get
        End Property

        Friend ReadOnly Property Pic_開窗蓋盒() As Global.System.Drawing.Bitmap
            Get
                Return Picture("Pic_開窗蓋盒")
            End Get
        End Property

        Friend ReadOnly Property pic_三角盒金字塔型平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("pic_三角盒金字塔型平面圖")
            End Get
        End Property

        Friend ReadOnly Property pic_多邊酒盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("pic_多邊酒盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property pic_立方盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("pic_立方盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property 三角盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("三角盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property 六面盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("六面盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒LHF() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒LHF")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒LHS() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒LHS")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒LNF() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒LNF")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒LNS() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒LNS")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒RHF() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒RHF")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒RHS() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒RHS")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒RNF() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒RNF")
            End Get
        End Property

        Friend ReadOnly Property 插底糊底盒RNS() As Global.System.Drawing.Bitmap
            Get
                Return Picture("插底糊底盒RNS")
            End Get
        End Property

        Friend ReadOnly Property 支架平面圖2() As Global.System.Drawing.Bitmap
            Get
                Return Picture("支架平面圖2")
            End Get
        End Property

        Friend ReadOnly Property 斜邊蓋盒插底左糊平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("斜邊蓋盒插底左糊平面圖")
            End Get
        End Property

        Friend ReadOnly Property 斜邊蓋盒糊底左糊平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("斜邊蓋盒糊底左糊平面圖")
            End Get
        End Property

        Friend ReadOnly Property 方形中摺盒平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("方形中摺盒平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子不同邊右糊無舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子不同邊右糊無舌扣平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子不同邊右糊舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子不同邊右糊舌扣平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子不同邊左糊不加舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子不同邊左糊不加舌扣平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子不同邊左糊加舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子不同邊左糊加舌扣平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子同邊右糊無舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子同邊右糊無舌扣平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子同邊右糊舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子同邊右糊舌扣平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子同邊左糊不加舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子同邊左糊不加舌扣平面圖")
            End Get
        End Property

        Friend ReadOnly Property 雙蓋盒蓋子同邊左糊加舌扣平面圖() As Global.System.Drawing.Bitmap
            Get
                Return Picture("雙蓋盒蓋子同邊左糊加舌扣平面圖")
            End Get
        End Property

    End Module

End Namespace
