' Stand-in for DataDynamics.ActiveReports (a report renderer). DECLARATIONS ONLY (to be completed).
Namespace DataDynamics.ActiveReports

    Public Class ARControl
        Public Name As String = ""
        Public Text As String = ""
        Public DataField As String = ""
    End Class
    Public Class TextBox
        Inherits ARControl
    End Class
    Public Class Label
        Inherits ARControl
    End Class
    Public Class Line
        Inherits ARControl
    End Class

    Public Class Section
        Public Name As String = ""
        Public BackColor As Color = Color.White
        Public ReadOnly Controls As New List(Of ARControl)
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
    End Class
    Public Class PageHeader
        Inherits Section
    End Class
    Public Class GroupHeader
        Inherits Section
    End Class
    Public Class Detail
        Inherits Section
    End Class
    Public Class GroupFooter
        Inherits Section
    End Class
    Public Class PageFooter
        Inherits Section
    End Class

    Public Class SectionCollection
        Inherits List(Of Section)
        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Section
            Get
                Return Me.Find(Function(s) s.Name = strName)
            End Get
        End Property
    End Class

    Public Class Field
        Public Name As String = ""
        Public Value As Object
    End Class
    Public Class FieldCollection
        Inherits List(Of Field)
        Public Overloads Sub Add(ByVal strName As String)
            MyBase.Add(New Field With {.Name = strName})
        End Sub
        Default Public Overloads ReadOnly Property Item(ByVal strName As String) As Field
            Get
                Return Me.Find(Function(f) f.Name = strName)
            End Get
        End Property
    End Class

    Public Class ActiveReport
        Public ReadOnly Sections As New SectionCollection
        Public ReadOnly Fields As New FieldCollection
        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class

        Public Sub LoadLayout(ByVal typ As Type, ByVal strName As String)
        End Sub

        Public Sub Run()
        End Sub
    End Class

End Namespace
