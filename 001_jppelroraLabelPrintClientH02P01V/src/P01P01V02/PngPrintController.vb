Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO

Namespace Global.jp.pelrora.LabelPrintClient.P01P01V02

    ''' <summary>
    ''' ラベルプリンタの代わり（スタンドイン。ここにはプリンタが無い）:
    ''' 1ページを1枚の PNG（200dpi）にして、指定のフォルダ（設定ファイルの PrintOutputFolder）に書く。
    ''' ファイル名は「ファイル名の頭_ページ番号(3桁).png」。
    ''' </summary>
    Friend Class PngPrintController
        Inherits PrintController

        ''' <summary>PNG の解像度</summary>
        Private Const DPI As Integer = 200

        Private ReadOnly m_Folder As String
        Private ReadOnly m_FilePrefix As String
        ''' <summary>
        ''' m_Page and m_Graphics hold one page at a time between OnStartPage and OnEndPage, and
        ''' m_PageNo numbers the saved files.
        ''' </summary>
        Private m_Page As Bitmap
        Private m_Graphics As Graphics
        Private m_PageNo As Integer

        ''' <param name="folder">出力先フォルダ</param>
        ''' <param name="filePrefix">ファイル名の頭</param>
        Public Sub New(ByVal folder As String, ByVal filePrefix As String)
            m_Folder = folder
            m_FilePrefix = filePrefix
        End Sub

        Public Overrides Sub OnStartPrint(ByVal document As PrintDocument, ByVal e As PrintEventArgs)
            ' Creates the output folder when needed; resetting m_PageNo makes each print run name
            ' its pages from 001.
            Directory.CreateDirectory(m_Folder)
            m_PageNo = 0
        End Sub

        ''' <summary>
        ''' ページの用紙（e.PageBounds。1/100 インチ）と同じ大きさの画像を用意し、1/100 インチ単位で描ける Graphics を返す
        ''' </summary>
        Public Overrides Function OnStartPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs) As Graphics
            ' PageBounds are in 1/100 inch, so the 400 by 600 label becomes an image of 800 by
            ' 1200 pixels at 200 dpi.
            m_Page = New Bitmap(e.PageBounds.Width * DPI \ 100, e.PageBounds.Height * DPI \ 100)
            m_Page.SetResolution(DPI, DPI)
            m_Graphics = Graphics.FromImage(m_Page)
            m_Graphics.Clear(Color.White)
            m_Graphics.PageUnit = GraphicsUnit.Pixel
            ' A scale of 2 lets the document keep drawing in 1/100 inch while each unit covers two
            ' pixels.
            m_Graphics.ScaleTransform(DPI / 100.0F, DPI / 100.0F)
            Return m_Graphics
        End Function

        Public Overrides Sub OnEndPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs)
            ' The Graphics is released before the bitmap is saved and disposed; the counter is
            ' incremented first, so the first page is written as prefix_001.png.
            m_Graphics.Dispose()
            m_PageNo += 1
            m_Page.Save(Path.Combine(m_Folder, String.Format("{0}_{1:000}.png", m_FilePrefix, m_PageNo)), ImageFormat.Png)
            m_Page.Dispose()
        End Sub

    End Class

End Namespace
