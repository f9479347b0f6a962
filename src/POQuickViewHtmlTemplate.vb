Imports TELTANOR.Lib.Base
Imports TELTANOR.Lib.DbAccess
Imports TELTANOR.Lib.Extensions

''' <summary>
''' HTML template for PO Quick View feature
''' </summary>
Public Class POQuickViewHtmlTemplate

  ''' <summary>
  ''' DEFAULT is 15
  ''' </summary>
  Public Property BaseFontSizeInPx As Int32 = 15
  ''' <summary>
  ''' The Pct values are whole percentages, where 100 is unscaled. 115 of the 15 px default is
  ''' 17.25 px.
  ''' </summary>
  Public Property TitleFontPct As Int32 = 115
  Public Property HeaderFontPct As Int32 = 105
  Public Property V1V2FontPct As Int32 = 105
  Public Property Section1FontPct As Int32 = 100
  Public Property Section2FontPct As Int32 = 100
  Public Property Section3FontPct As Int32 = 100

End Class
