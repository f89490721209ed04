' Stand-in for Stimulsoft Reports.Net report components (StiText, StiTable and the collection that
' StiReport.GetComponents returns), which no package registry serves. Components come from the
' stand-in's own layout format (see StiReport.Load).
Namespace Stimulsoft.Report.Components

    Public MustInherit Class StiComponent
        Public Property Name As String
    End Class

    Public Class StiText
        Inherits StiComponent
        Public Property Text As String
        ' True for a column caption inside a table: shown in the table's header only.
        Friend Property IsCaption As Boolean
    End Class

    ''' <summary>The components of a layout, indexed by name; a missing name throws.</summary>
    Public Class StiComponentsCollection
        Inherits System.Collections.ObjectModel.Collection(Of StiComponent)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As StiComponent
            Get
                For Each c As StiComponent In Me
                    If c.Name = name Then Return c
                Next
                Throw New KeyNotFoundException("The report has no component named '" & name & "'.")
            End Get
        End Property
    End Class

End Namespace

Namespace Stimulsoft.Report.Components.Table

    ''' <summary>A table band: Source names a registered table, Columns are (field, caption) in order.</summary>
    Public Class StiTable
        Inherits StiComponent
        Public Property Source As String
        ' Shows each row as "caption: value" lines instead of one line per row.
        Friend Property IsForm As Boolean
        Public ReadOnly Property Columns As New List(Of KeyValuePair(Of String, String))

        ''' <summary>Removes the columns fromIndex..toIndex (inclusive); later columns shift left.</summary>
        Public Sub DeleteColumns(ByVal fromIndex As Integer, ByVal toIndex As Integer)
            Columns.RemoveRange(fromIndex, toIndex - fromIndex + 1)
        End Sub
    End Class

End Namespace
