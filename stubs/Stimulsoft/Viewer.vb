' Stand-in for the Stimulsoft Reports.Net viewer (Stimulsoft.Report.Viewer.StiViewerControl), which
' no package registry serves. It shows the report's rendered text lines in a read-only text box,
' with a small tool bar (print, save) when ShowToolbar is set.

Namespace Stimulsoft.Report.Viewer

    Public Enum StiPageViewMode
        SinglePage
        [Single]
        Continuous
        MultiplePages
        Normal
        View
        [Default]
    End Enum

    Public Interface IStiViewerControl
        ''' <summary>The report shown; setting it shows the report's rendered text.</summary>
        Property Report As StiReport
    End Interface

    Public Class StiViewerControl
        Inherits UserControl
        Implements IStiViewerControl

        Private mReport As StiReport
        Private ReadOnly txtPage As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
            .WordWrap = False, .Dock = DockStyle.Fill, .BackColor = Color.White, .Font = New Font(FontFamily.GenericMonospace, 9)}
        Private ReadOnly tsTools As New ToolStrip With {.Visible = False}
        Private ReadOnly btnPrint As New ToolStripButton("Print")
        Private ReadOnly btnSave As New ToolStripButton("Save")

        Public Event ClickSaveButton As EventHandler
        Public Event ClickPrintButton As EventHandler

        ''' <summary>
        ''' PageViewMode and the Show properties down to ShowZoomTwoPages are only stored: setting
        ''' them changes nothing in this stub, while in the library's viewer they switch the
        ''' matching view mode, panel or button.
        ''' </summary>
        Public Property PageViewMode As StiPageViewMode = StiPageViewMode.SinglePage
        Public Property IgnoreApplyStyle As Boolean
        Public Property ThumbsPanelEnabled As Boolean
        Public Property ShowBookmarksPanel As Boolean
        Public Property ShowCloseButton As Boolean
        Public Property ShowContextMenu As Boolean
        Public Property ShowDotMatrixModeButton As Boolean
        Public Property ShowEditor As Boolean
        Public Property ShowFind As Boolean
        Public Property ShowFullScreen As Boolean
        Public Property ShowOpen As Boolean
        Public Property ShowPageDelete As Boolean
        Public Property ShowPageDesign As Boolean
        Public Property ShowPageNew As Boolean
        Public Property ShowPageSize As Boolean
        Public Property ShowPageViewMode As Boolean
        Public Property ShowSaveDocumentFile As Boolean
        Public Property ShowSendEMail As Boolean
        Public Property ShowSendEMailDocumentFile As Boolean
        Public Property ShowThumbsPanel As Boolean
        Public Property ShowViewModeContinuous As Boolean
        Public Property ShowViewModeMultiplePages As Boolean
        Public Property ShowViewModeSinglePage As Boolean
        Public Property ShowZoom As Boolean
        Public Property ShowZoomMultiplePages As Boolean
        Public Property ShowZoomOnePage As Boolean
        Public Property ShowZoomPageWidth As Boolean
        Public Property ShowZoomTwoPages As Boolean

        Public Sub New()
            tsTools.Items.AddRange(New ToolStripItem() {btnPrint, btnSave})
            AddHandler btnPrint.Click, Sub(s, e) RaiseEvent ClickPrintButton(Me, EventArgs.Empty)
            AddHandler btnSave.Click, Sub(s, e) RaiseEvent ClickSaveButton(Me, EventArgs.Empty)
            Controls.Add(txtPage)
            Controls.Add(tsTools)
        End Sub

        Public Property Report As StiReport Implements IStiViewerControl.Report
            Get
                Return mReport
            End Get
            Set(ByVal value As StiReport)
                mReport = value
                LoadConfig()
                txtPage.Text = If(value Is Nothing, "", value.RenderedText)
            End Set
        End Property

        Public Property ShowToolbar As Boolean
            Get
                Return tsTools.Visible
            End Get
            Set(ByVal value As Boolean)
                tsTools.Visible = value
            End Set
        End Property

        Public Property ShowPrint As Boolean
            Get
                Return btnPrint.Visible
            End Get
            Set(ByVal value As Boolean)
                btnPrint.Visible = value
            End Set
        End Property

        Public Property ShowSave As Boolean
            Get
                Return btnSave.Visible
            End Get
            Set(ByVal value As Boolean)
                btnSave.Visible = value
            End Set
        End Property

        ''' <summary>Takes the button labels from the localisation StiConfig.LoadLocalization read.</summary>
        Public Sub LoadConfig()
            btnPrint.Text = StiConfig.GetLabel("Print", btnPrint.Text)
            btnSave.Text = StiConfig.GetLabel("Save", btnSave.Text)
        End Sub

    End Class

End Namespace
