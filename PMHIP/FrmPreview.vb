''' <summary>
''' Shows a PDF: on load it creates an AxAcroPDF control, docks it to fill the form and loads the
''' file named by pdf_file, so pdf_file has to be set before the form loads.
''' </summary>
Public Class FrmPreview

#Region "属性,変数"

    ''' <summary>追加したPDFプレビュー画面用コントロール</summary>
    Dim pdfOcx As AxAcroPDFLib.AxAcroPDF

    ''' <summary>プレビュー対象PDFファイル名</summary>
    Private m_pdf_file As String

#End Region

#Region "プロパティ"

    ''' <summary>プレビュー対象PDFファイル名</summary>
    Public Property pdf_file() As Object
        Get
            Return m_pdf_file
        End Get
        Set(ByVal value As Object)
            m_pdf_file = value
        End Set
    End Property

#End Region

#Region "イベント"

    Private Sub FrmPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ''プレビュー画面用コントロールを追加
        pdfOcx = New AxAcroPDFLib.AxAcroPDF()
        pdfOcx.Dock = DockStyle.Fill
        Controls.Add(pdfOcx)

        pdfOcx.LoadFile(m_pdf_file)

    End Sub

#End Region

End Class
