' Stand-in for the report engine's CrystalDecisions.CrystalReports.Engine namespace: it reads a
' report's section list and renders nothing.
Namespace CrystalReports.Engine

    Public Class ReportDocument
        Inherits Component
    End Class

    ''' <summary>
    ''' A report class whose report is embedded in its own assembly, under a resource name that ends
    ''' with ResourceName. The report lists its section names in index order, one a line.
    ''' </summary>
    Public Class ReportClass
        Inherits ReportDocument

        Private definition As ReportDefinition

        Public Overridable Property ResourceName As String

        Public ReadOnly Property ReportDefinition As ReportDefinition
            Get
                If Me.definition Is Nothing Then
                    Dim asm As Reflection.Assembly = Me.GetType().Assembly
                    Dim name As String = Array.Find(asm.GetManifestResourceNames(), Function(n) n.EndsWith(Me.ResourceName))
                    Me.definition = New ReportDefinition
                    Using reader As New StreamReader(asm.GetManifestResourceStream(name))
                        Do While reader.Peek() >= 0
                            Dim line As String = reader.ReadLine().Trim()
                            If line <> "" Then Me.definition.Sections.Add(New Section(line))
                        Loop
                    End Using
                End If
                Return Me.definition
            End Get
        End Property
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class Section
        Public ReadOnly Property Name As String

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace
