' Stand-in for the report engine, its viewer and its style sheet library, which cannot be had here.
' It does the plain part for real: Run raises ReportStart, then walks the sections in order; the
' Detail section is formatted once per row of the DataSource (a DataTable), with each TextBox bound
' by DataField filled (through OutputFormat) and the row exposed through DataLayer.Fields before its
' Format event. Each section's control texts become one line of the Document. No layout, paging,
' printing or export.
Imports System.ComponentModel

Namespace DDCssLib

    Public Class StyleSheetRule
        Public ReadOnly Property RuleText As String
        Public ReadOnly Property Name As String
        Public ReadOnly Property BaseName As String

        Public Sub New(ByVal ruleText As String, ByVal name As String, Optional ByVal baseName As String = "")
            Me.RuleText = ruleText
            Me.Name = name
            Me.BaseName = baseName
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports

    Public MustInherit Class ARControl
        Implements ISupportInitialize
        Public Property Name As String
        Public Property Text As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class Label
        Inherits ARControl
        Public Property Style As String
        Public Property HyperLink As String
    End Class

    Public Class TextBox
        Inherits ARControl
        ''' <summary>Column of the current row copied into Text before the section is formatted.</summary>
        Public Property DataField As String
        Public Property OutputFormat As String
    End Class

    Public MustInherit Class Section
        Public Property Name As String
        Public Property Height As Single
        Public ReadOnly Property Controls As New List(Of ARControl)
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

        Friend Sub RaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The controls' texts from left to right.</summary>
        Friend Function TextLine() As String
            Return String.Join(vbTab, Controls.OrderBy(Function(c) c.Left).Select(Function(c) c.Text))
        End Function
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class
    Public Class PageHeader
        Inherits Section
    End Class
    Public Class Detail
        Inherits Section
        Public Property ColumnSpacing As Single
    End Class
    Public Class PageFooter
        Inherits Section
    End Class
    Public Class ReportFooter
        Inherits Section
    End Class

    Public Class Margins
        Public Property Left As Single
        Public Property Right As Single
        Public Property Top As Single
        Public Property Bottom As Single
    End Class

    Public Class PageSettings
        Public Property PaperHeight As Single
        Public Property PaperWidth As Single
        Public ReadOnly Property Margins As New Margins
    End Class

    Public Class Field
        Public Property Value As Object
    End Class

    ''' <summary>The current row's values by column name.</summary>
    Public Class DataLayer
        Friend Row As DataRow

        Public ReadOnly Property Fields(ByVal name As String) As Field
            Get
                Return New Field With {.Value = Row(name)}
            End Get
        End Property
    End Class

    ''' <summary>What a report produced: one text line per formatted section.</summary>
    Public Class Document
        Public ReadOnly Property Lines As New List(Of String)
    End Class

    Public Class ActiveReport
        Inherits Component
        Implements ISupportInitialize

        Public Property MasterReport As Boolean
        Public Property PrintWidth As Single
        Public Property DataSource As Object
        Public ReadOnly Property PageSettings As New PageSettings
        Public ReadOnly Property Sections As New List(Of Section)
        Public ReadOnly Property StyleSheet As New List(Of DDCssLib.StyleSheetRule)
        Public ReadOnly Property DataLayer As New DataLayer
        Public Property Document As Document

        Public Event ReportStart(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub Run()
            RaiseEvent ReportStart(Me, EventArgs.Empty)
            Document = New Document
            Dim table As DataTable = TryCast(DataSource, DataTable)
            For Each sect As Section In Sections
                If TypeOf sect Is Detail Then
                    If table Is Nothing Then Continue For
                    For Each row As DataRow In table.Rows
                        DataLayer.Row = row
                        For Each box As TextBox In sect.Controls.OfType(Of TextBox)()
                            If Not String.IsNullOrEmpty(box.DataField) Then box.Text = String.Format("{0:" & box.OutputFormat & "}", row(box.DataField))
                        Next
                        AddSection(sect)
                    Next
                    DataLayer.Row = Nothing
                Else
                    AddSection(sect)
                End If
            Next
        End Sub

        Private Sub AddSection(ByVal sect As Section)
            sect.RaiseFormat()
            If sect.Controls.Count > 0 Then Document.Lines.Add(sect.TextLine())
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Viewer

    ''' <summary>Shows a report's Document as text.</summary>
    Public Class Viewer
        Inherits System.Windows.Forms.UserControl
        Private ReadOnly _text As New System.Windows.Forms.TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both, .WordWrap = False, .Dock = System.Windows.Forms.DockStyle.Fill, .Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9)}
        Private _document As Document

        Public Sub New()
            Controls.Add(_text)
        End Sub

        Public Property Document As Document
            Get
                Return _document
            End Get
            Set(value As Document)
                _document = value
                _text.Text = If(value Is Nothing, String.Empty, String.Join(vbCrLf, value.Lines))
            End Set
        End Property
    End Class

End Namespace
