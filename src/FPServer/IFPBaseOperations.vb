' Declares the members each device driver supplies, so FPBase can keep one IFPBaseOperations per
' TDeviceType slot and callers reach receipts, text output, scales, reports and cash movements
' through one interface. Properties carry session and receipt state, while the Subs and Functions
' act on the device; the interface itself fixes no call order.
Imports Telbebex.FPServer.Declarations

Namespace FPServer
Public Interface IFPBaseOperations

    Property Password() As String
    Property [Operator]() As String
    Property Device() As Integer

    Property ReceiptDate() As Date
    Property ReceiptID() As Integer
    Property ECRID() As String
    ''' <summary>
    ''' Marked Default, so a driver instance indexed directly, as drv(2), reads or writes a detail
    ''' line; TotalsLine and VATLine must be named.
    ''' </summary>
    Default Property DetailLine(ByVal Line As Integer) As String
    Property TotalsLine(ByVal Line As Integer) As String
    Property VATLine(ByVal Line As Integer) As String

    Sub FiscalReceiptOpen()
    Sub FiscalReceiptPrintItem(ByVal Code As String, ByVal Name As String, ByVal Price As Double, ByVal Quantity As Double, ByVal TaxGroup As Integer, ByVal TaxPercent As Double)
    Sub FiscalReceiptPrintText(ByVal Text As String)
    Sub FiscalReceiptPayment(ByVal PaySum As Double, ByVal PayType As TPayType)
    Sub FiscalReceiptDiscount(ByVal Value As Double, ByVal DiscType As TDiscountType)
    Sub FiscalReceiptClose()

    Sub FiscalPrintLastReceipt()

    Sub NonFiscalReceiptOpen()
    Sub NonFiscalReceiptPrintText(ByVal Value As String)
    Sub NonFiscalReceiptClose()

    Sub PrintIdentificationBarcode(ByVal Number As Long, ByVal OperType As Integer)

    Sub ClearText()
    Sub SetText(ByVal Value As String)

    Function ScaleGetQuantity(ByVal Price As Double) As Double
    Sub ScaleItemPrograming(ByVal Code As String, ByVal Name As String, ByVal Quantity As Double, ByVal Price As Double, ByVal Barcode As String)
    ''' <summary>
    ''' Both Param arguments are typed Object, so what each TReports value expects is settled by the
    ''' implementing driver.
    ''' </summary>
    Function Report(ByVal rep As TReports, ByVal Param1 As Object, ByVal Param2 As Object) As Double
    Sub PayIn(ByVal Value As Double)
    Sub PayOut(ByVal Value As Double)

    Sub PrintFiscalHeaders(ByVal UnOff As Boolean)
    Sub PrintFiscalFooters(ByVal UnOff As Boolean)

End Interface
End Namespace
