Imports EPDM.Interop.epdm

Namespace Talsaro.EPDM.Library.Convertion
Public Class TickToTime
   ''' <summary>
   ''' Each constant counts 10^7 units per second; ^ yields a Double, so CLng converts each product
   ''' back to Long.
   ''' </summary>
   Public Const lSecond As Long = CLng(10 ^ 7)
   Public Const lMinute As Long = CLng(10 ^ 7 * 60)
   Public Const lHour As Long = CLng(10 ^ 7 * 60 * 60)
   Public Const lDay As Long = CLng(10 ^ 7 * 60 * 60 * 24)
   Public Const lWeek As Long = CLng(10 ^ 7 * 60 * 60 * 24 * 7)
   ''' <summary>
   ''' A month is taken as 30 days: 10^7 * 2,592,000 = 25,920,000,000,000.
   ''' </summary>
   Public Const lMonth As Long = CLng(10 ^ 7 * 60 * 60 * 24 * 30)
End Class
End Namespace
