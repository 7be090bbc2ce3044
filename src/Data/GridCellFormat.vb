Namespace Data

  ''' <summary>
  ''' Constructors of GridCellFormat: the built-in default look of each format type.
  ''' Column headings are bold and centred on a grey background; cells and other formats are
  ''' plain, top-left aligned on white.
  ''' </summary>
  Partial Public Class GridCellFormat

    Public Sub New()
      Me.New(FormatType.Other)
    End Sub

    Public Sub New(ByVal Type As FormatType)
      MyBase.New()
      Me.Type = Type
      If Type = FormatType.DefaultColumnHeading Then
        Font = New Calbezo.Reporting.Font("Arial", 10, System.Drawing.FontStyle.Bold, Calbezo.Reporting.Color.Black)
        Alignment = New Calbezo.Reporting.TextAlignment(Calbezo.Reporting.TextAlignment.VerticalAlignment.Middle, Calbezo.Reporting.TextAlignment.HorizontalAlignment.Center, New Calbezo.Reporting.Margins(2, 2, 2, 2))
        BackColor = New Calbezo.Reporting.Color(System.Drawing.Color.LightGray)
      Else
        Font = New Calbezo.Reporting.Font("Arial", 10, System.Drawing.FontStyle.Regular, Calbezo.Reporting.Color.Black)
        Alignment = New Calbezo.Reporting.TextAlignment(Calbezo.Reporting.TextAlignment.VerticalAlignment.Top, Calbezo.Reporting.TextAlignment.HorizontalAlignment.Left, New Calbezo.Reporting.Margins(2, 2, 2, 2))
        BackColor = Calbezo.Reporting.Color.White
      End If
    End Sub

  End Class

End Namespace
