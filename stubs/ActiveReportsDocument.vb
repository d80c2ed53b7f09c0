' Stand-in for DataDynamics.ActiveReports (continued): the document that Run() fills (pages drawn
' with System.Drawing, printed through System.Drawing.Printing), the Viewer control
' (DataDynamics.ActiveReports.Viewer) and the PDF export (DataDynamics.ActiveReports.Export.Pdf,
' here with PDFsharp: each page as a bitmap).
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Namespace DataDynamics.ActiveReports

    ''' <summary>One thing printed on a page: a band's background (Kind "Fill"), a Line, or a text.</summary>
    Public Class PageItem
        Public Kind As String = ""
        Public Name As String = ""
        Public DataField As String = ""
        Public Text As String = ""
        Public Bounds As RectangleF
        Public Align As String = "Left"
        Public FontSize As Single
        Public Color As Color
    End Class

    ''' <summary>A page: what the bands printed, in 1/100 inch.</summary>
    Public Class Page
        Public Width, Height As Single
        Public ReadOnly Items As New List(Of PageItem)

        Friend Sub Add(ByVal sec As Section, ByVal sngX As Single, ByVal sngY As Single, ByVal sngWidth As Single)
            If sec.BackColor.A <> 0 Then Items.Add(New PageItem With {.Kind = "Fill", .Name = sec.Name, .Color = sec.BackColor, .Bounds = New RectangleF(sngX, sngY, sngWidth, sec.Height)})
            For Each ctl As ARControl In sec.Controls
                Items.Add(New PageItem With {.Kind = ctl.GetType().Name, .Name = ctl.Name, .DataField = ctl.DataField, .Text = ctl.Text,
                          .Bounds = New RectangleF(sngX + ctl.Left, sngY + ctl.Top, ctl.Width, ctl.Height), .Align = ctl.Align, .FontSize = ctl.FontSize})
            Next
        End Sub

        ''' <summary>Draws the page on g, whose world unit is 1/100 inch.</summary>
        Public Sub Draw(ByVal g As Graphics)
            For Each itm As PageItem In Items
                With itm.Bounds
                    Select Case itm.Kind
                        Case "Fill"
                            Using br As New SolidBrush(itm.Color)
                                g.FillRectangle(br, itm.Bounds)
                            End Using
                        Case "Line"
                            Using pen As New Pen(Color.Black, 1)
                                g.DrawLine(pen, .Left, .Top, .Right, .Bottom)
                            End Using
                        Case Else
                            ' Every text is drawn in IPAGothic regular at the control's size, with
                            ' no bold or other face, which an ActiveReports control can set
                            ' through its own font.
                            Using fnt As New Font("IPAGothic", itm.FontSize * 100 / 72, FontStyle.Regular, GraphicsUnit.World), sf As New StringFormat(StringFormatFlags.NoWrap)
                                sf.Alignment = If(itm.Align = "Right", StringAlignment.Far, If(itm.Align = "Center", StringAlignment.Center, StringAlignment.Near))
                                sf.LineAlignment = StringAlignment.Center
                                g.DrawString(itm.Text, fnt, Brushes.Black, itm.Bounds, sf)
                            End Using
                    End Select
                End With
            Next
        End Sub

        Public Function ToBitmap(ByVal sngDpi As Single) As Bitmap
            Dim bmp As New Bitmap(CInt(Width * sngDpi / 100), CInt(Height * sngDpi / 100))
            bmp.SetResolution(sngDpi, sngDpi)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.PageUnit = GraphicsUnit.Pixel
                g.ScaleTransform(sngDpi / 100, sngDpi / 100)
                Draw(g)
            End Using
            Return bmp
        End Function
    End Class

    Public Class Document
        Public Width, Height, Margin As Single
        Public ReadOnly Pages As New List(Of Page)
        ' PrinterName empty: the default printer
        Public ReadOnly Printer As New PrinterSettings

        ''' <summary>Prints every page on the printer of Printer (its page unit Display: 1/100 inch), on A4 when it has that paper.</summary>
        Public Sub Print()
            Dim intI As Integer = 0
            Using pd As New PrintDocument
                pd.PrinterSettings = Printer
                pd.DefaultPageSettings.Landscape = Width > Height
                For Each ps As PaperSize In Printer.PaperSizes
                    If ps.Kind = PaperKind.A4 Then pd.DefaultPageSettings.PaperSize = ps
                Next
                ' each page as a bitmap: libgdiplus (Mono) loses text drawn in a rectangle on a printer
                AddHandler pd.PrintPage, Sub(sender As Object, e As PrintPageEventArgs)
                                             Using bmp As Bitmap = Pages(intI).ToBitmap(150)
                                                 e.Graphics.DrawImage(bmp, New RectangleF(0, 0, Pages(intI).Width, Pages(intI).Height))
                                             End Using
                                             intI += 1
                                             e.HasMorePages = intI < Pages.Count
                                         End Sub
                pd.Print()
            End Using
        End Sub
    End Class

    Namespace Viewer
        ''' <summary>Shows the document's pages one under another.</summary>
        Public Class Viewer
            Inherits Panel
            Private mdoc As Global.DataDynamics.ActiveReports.Document

            Public Sub New()
                AutoScroll = True
                BackColor = Color.DimGray
            End Sub

            Public Property Document As Global.DataDynamics.ActiveReports.Document
                Get
                    Return mdoc
                End Get
                Set(ByVal value As Global.DataDynamics.ActiveReports.Document)
                    Dim intY As Integer = 8
                    mdoc = value
                    Controls.Clear()
                    For Each pg As Page In value.Pages
                        ' Each page becomes a fixed 84 dpi picture when Document is set, with no
                        ' toolbar or zoom, unlike the ActiveReports viewer, which has both.
                        Dim pic As New PictureBox With {.Image = pg.ToBitmap(84), .SizeMode = PictureBoxSizeMode.AutoSize, .Location = New Point(8, intY)}
                        Controls.Add(pic)
                        intY = pic.Bottom + 8
                    Next
                End Set
            End Property
        End Class
    End Namespace

    Namespace Export.Pdf
        Public Class PdfExport
            ''' <summary>Writes the pages to strFile as a PDF, each page an image of 150 dpi.</summary>
            Public Sub Export(ByVal doc As Global.DataDynamics.ActiveReports.Document, ByVal strFile As String)
                Using pdf As New PdfDocument
                    For Each pg As Page In doc.Pages
                        Dim pdfPage As PdfPage = pdf.AddPage()
                        Dim stm As New MemoryStream
                        pdfPage.Width = XUnit.FromInch(pg.Width / 100)
                        pdfPage.Height = XUnit.FromInch(pg.Height / 100)
                        pg.ToBitmap(150).Save(stm, ImageFormat.Png)
                        stm.Position = 0
                        Using xg As XGraphics = XGraphics.FromPdfPage(pdfPage)
                            xg.DrawImage(XImage.FromStream(stm), 0, 0, pdfPage.Width.Point, pdfPage.Height.Point)
                        End Using
                    Next
                    pdf.Save(strFile)
                End Using
            End Sub
        End Class
    End Namespace

End Namespace
