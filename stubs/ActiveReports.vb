' Stand-in for DataDynamics.ActiveReports (ActiveReports for .NET, a banded report renderer): the
' report class, its layout (the .rpx, here our own plain XML), sections, controls, fields, the
' DataInitialize / FetchData / Format events and Run(), which lays the bands out on pages.
' The pages, printing, the viewer and the PDF export are in ActiveReportsDocument.vb.
' Layout: <Report PageWidth PageHeight Margin> <Section Name Type Height DataField> then one element
' per control, named by its type: <TextBox|Label|Line Name DataField Text Left Top Width Height
' Align FontSize/>. Lengths in 1/100 inch, font sizes in points. DataField "PageNumber" and
' "PageCount" are filled by the engine.
Imports System.Linq
Imports System.Xml

Namespace DataDynamics.ActiveReports

    Public Class ARControl
        Public Name As String = ""
        Public Text As String = ""
        Public DataField As String = ""
        Public Left, Top, Width, Height As Single
        ' Left / Center / Right
        Public Align As String = "Left"
        Public FontSize As Single = 9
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
        ' GroupHeader: a new group starts when this field's value changes
        Public DataField As String = ""
        Public Height As Single
        Public BackColor As Color = Color.Transparent
        Public ReadOnly Controls As New List(Of ARControl)
        Public Event Format(ByVal sender As Object, ByVal e As EventArgs)
        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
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
        Public ReadOnly Document As New Document
        Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
        Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean
        End Class

        Private mPage As Page
        Private msngY As Single
        Private msngBottom As Single

        ''' <summary>Reads the layout embedded in typ's assembly under strName.</summary>
        Public Sub LoadLayout(ByVal typ As Type, ByVal strName As String)
            Dim xdoc As New XmlDocument
            Using stm As IO.Stream = typ.Assembly.GetManifestResourceStream(strName)
                xdoc.Load(stm)
            End Using
            With xdoc.DocumentElement
                Document.Width = Val(.GetAttribute("PageWidth"))
                Document.Height = Val(.GetAttribute("PageHeight"))
                Document.Margin = Val(.GetAttribute("Margin"))
            End With
            For Each xsec As XmlElement In xdoc.DocumentElement.SelectNodes("Section")
                Dim sec As Section = Activator.CreateInstance(Type.GetType("DataDynamics.ActiveReports." & xsec.GetAttribute("Type")))
                sec.Name = xsec.GetAttribute("Name")
                sec.DataField = xsec.GetAttribute("DataField")
                sec.Height = Val(xsec.GetAttribute("Height"))
                For Each xctl As XmlElement In xsec.ChildNodes.OfType(Of XmlElement)()
                    Dim ctl As ARControl = Activator.CreateInstance(Type.GetType("DataDynamics.ActiveReports." & xctl.Name))
                    ctl.Name = xctl.GetAttribute("Name")
                    ctl.DataField = xctl.GetAttribute("DataField")
                    ctl.Text = xctl.GetAttribute("Text")
                    ctl.Left = Val(xctl.GetAttribute("Left"))
                    ctl.Top = Val(xctl.GetAttribute("Top"))
                    ctl.Width = Val(xctl.GetAttribute("Width"))
                    ctl.Height = Val(xctl.GetAttribute("Height"))
                    If xctl.HasAttribute("Align") Then ctl.Align = xctl.GetAttribute("Align")
                    If xctl.HasAttribute("FontSize") Then ctl.FontSize = Val(xctl.GetAttribute("FontSize"))
                    sec.Controls.Add(ctl)
                Next
                Sections.Add(sec)
            Next
        End Sub

        ''' <summary>
        ''' DataInitialize, then FetchData until EOF: a group header when its field changes (the
        ''' footer of the group before it first), a detail band per record; page header and footer
        ''' on every page; then the page numbers and the page count.
        ''' </summary>
        Public Sub Run()
            Dim secGH As Section = Sections.Find(Function(s) TypeOf s Is GroupHeader)
            Dim secGF As Section = Sections.Find(Function(s) TypeOf s Is GroupFooter)
            Dim secDT As Section = Sections.Find(Function(s) TypeOf s Is Detail)
            Dim blnFirst As Boolean = True
            Dim objGroup As Object = Nothing
            Dim intI As Integer

            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Document.Pages.Clear()
            subNewPage()
            Do
                Dim eArgs As New FetchEventArgs With {.EOF = True}
                RaiseEvent FetchData(Me, eArgs)
                If eArgs.EOF Then Exit Do
                If secGH IsNot Nothing Then
                    Dim objValue As Object = If(Fields(secGH.DataField) Is Nothing, Nothing, Fields(secGH.DataField).Value)
                    If blnFirst OrElse Not Equals(objValue, objGroup) Then
                        If Not blnFirst Then subBand(secGF)
                        subBand(secGH)
                        objGroup = objValue
                    End If
                End If
                blnFirst = False
                subBand(secDT)
            Loop
            If Not blnFirst Then subBand(secGF)
            subEndPage()

            For intI = 0 To Document.Pages.Count - 1
                For Each itm As PageItem In Document.Pages(intI).Items
                    If itm.DataField = "PageNumber" Then itm.Text = CStr(intI + 1)
                    If itm.DataField = "PageCount" Then itm.Text = CStr(Document.Pages.Count)
                Next
            Next
        End Sub

        ''' <summary>Binds the section's controls to their fields, raises Format and prints it, on a new page when it does not fit.</summary>
        Private Sub subBand(ByVal sec As Section)
            If sec Is Nothing Then Return
            For Each ctl As ARControl In sec.Controls
                If Fields(ctl.DataField) IsNot Nothing Then ctl.Text = CStr(Fields(ctl.DataField).Value)
            Next
            sec.OnFormat()
            If msngY + sec.Height > msngBottom AndAlso Not TypeOf sec Is PageHeader Then
                subEndPage()
                subNewPage()
            End If
            mPage.Add(sec, Document.Margin, msngY, Document.Width - 2 * Document.Margin)
            msngY += sec.Height
        End Sub

        Private Sub subNewPage()
            Dim secPF As Section = Sections.Find(Function(s) TypeOf s Is PageFooter)
            mPage = New Page With {.Width = Document.Width, .Height = Document.Height}
            Document.Pages.Add(mPage)
            msngY = Document.Margin
            msngBottom = Document.Height - Document.Margin - If(secPF Is Nothing, 0, secPF.Height)
            subBand(Sections.Find(Function(s) TypeOf s Is PageHeader))
        End Sub

        Private Sub subEndPage()
            msngY = msngBottom
            msngBottom = Single.MaxValue
            subBand(Sections.Find(Function(s) TypeOf s Is PageFooter))
        End Sub
    End Class

End Namespace
