Imports Telbebex.FPServer
Imports Telbebex.FPServer.Declarations

''' <summary>
''' The example's plain stand-in for a fiscal printer: it writes the receipt to the console.
''' </summary>
Public Class ConsoleFiscalDriver : Implements IFPBaseOperations

    ''' <summary>
    ''' Holds the formatted item lines of the current receipt, in print order; FiscalReceiptOpen
    ''' empties it and DetailLine reads it by zero-based index.
    ''' </summary>
    Private m_Lines As New List(Of String)
    ''' <summary>
    ''' Running sum of Quantity * Price over the items of the current receipt; FiscalReceiptClose
    ''' prints it and uses it to work out the change.
    ''' </summary>
    Private m_Total As Double
    ''' <summary>
    ''' Running sum of every payment on the current receipt, so split payments add up; it is reset
    ''' only when a receipt is opened.
    ''' </summary>
    Private m_Paid As Double

    ''' <summary>
    ''' As the default property, driver(i) reads the i-th item line; an index outside the list makes
    ''' the List throw ArgumentOutOfRangeException, and setting a line always throws.
    ''' </summary>
    Default Public Property DetailLine(ByVal Line As Integer) As String Implements IFPBaseOperations.DetailLine
        Get
            Return m_Lines(Line)
        End Get
        Set(ByVal value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Must run before items and payments: it zeroes the lines and sums, so without it a second
    ''' receipt would carry the first one's items and totals.
    ''' </summary>
    Public Sub FiscalReceiptOpen() Implements IFPBaseOperations.FiscalReceiptOpen
        m_Lines.Clear()
        m_Total = 0
        m_Paid = 0
        Console.WriteLine("--- fiscal receipt ---")
    End Sub

    ''' <summary>
    ''' Only Name, Price and Quantity are used; Code, TaxGroup and TaxPercent are accepted but not
    ''' used, so the receipt carries no tax breakdown.
    ''' </summary>
    Public Sub FiscalReceiptPrintItem(ByVal Code As String, ByVal Name As String, ByVal Price As Double, ByVal Quantity As Double, ByVal TaxGroup As Integer, ByVal TaxPercent As Double) Implements IFPBaseOperations.FiscalReceiptPrintItem
        Dim amount As Double = Quantity * Price
        ' With Name "Bread", Quantity 2 and Price 1.25 this gives "Bread, 2 x 1.25 = 2.50";
        ' Quantity uses its default format and the 0.00 formats use the current culture's decimal
        ' separator.
        m_Lines.Add(String.Format("{0}, {1} x {2:0.00} = {3:0.00}", Name, Quantity, Price, amount))
        m_Total += amount
        ' Echoes the line just added, which is the last one in the list.
        Console.WriteLine(m_Lines(m_Lines.Count - 1))
    End Sub

    Public Sub FiscalReceiptPayment(ByVal PaySum As Double, ByVal PayType As TPayType) Implements IFPBaseOperations.FiscalReceiptPayment
        m_Paid += PaySum
        ' The payment type is printed through the enum's ToString, e.g. "Cash 10.00".
        Console.WriteLine("{0} {1:0.00}", PayType, PaySum)
    End Sub

    ''' <summary>
    ''' Nothing is cleared here, so the item lines stay readable through DetailLine after the close;
    ''' Main reads one back.
    ''' </summary>
    Public Sub FiscalReceiptClose() Implements IFPBaseOperations.FiscalReceiptClose
        Console.WriteLine("TOTAL {0:0.00}", m_Total)
        ' Change is m_Paid - m_Total; in Main that is 10 - (2.50 + 2.40) = 5.10.
        Console.WriteLine("CHANGE {0:0.00}", m_Paid - m_Total)
        Console.WriteLine("--- receipt closed ---")
    End Sub

    ' The example calls none of the members below.

    Public Property Password() As String Implements IFPBaseOperations.Password
    ''' <summary>
    ''' These auto-implemented properties only keep whatever value is set; nothing in this class
    ''' reads them.
    ''' </summary>
    Public Property [Operator]() As String Implements IFPBaseOperations.Operator
    Public Property Device() As Integer Implements IFPBaseOperations.Device
    Public Property ReceiptDate() As Date Implements IFPBaseOperations.ReceiptDate
    Public Property ReceiptID() As Integer Implements IFPBaseOperations.ReceiptID
    Public Property ECRID() As String Implements IFPBaseOperations.ECRID

    ''' <summary>
    ''' Both accessors throw NotSupportedException, as every member below does apart from the
    ''' auto-implemented properties above.
    ''' </summary>
    Public Property TotalsLine(ByVal Line As Integer) As String Implements IFPBaseOperations.TotalsLine
        Get
            Throw New NotSupportedException()
        End Get
        Set(ByVal value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Property VATLine(ByVal Line As Integer) As String Implements IFPBaseOperations.VATLine
        Get
            Throw New NotSupportedException()
        End Get
        Set(ByVal value As String)
            Throw New NotSupportedException()
        End Set
    End Property

    ''' <summary>
    ''' Only the four receipt calls above and the DetailLine getter do work; each remaining
    ''' operation throws NotSupportedException.
    ''' </summary>
    Public Sub FiscalReceiptPrintText(ByVal Text As String) Implements IFPBaseOperations.FiscalReceiptPrintText
        Throw New NotSupportedException()
    End Sub

    Public Sub FiscalReceiptDiscount(ByVal Value As Double, ByVal DiscType As TDiscountType) Implements IFPBaseOperations.FiscalReceiptDiscount
        Throw New NotSupportedException()
    End Sub

    Public Sub FiscalPrintLastReceipt() Implements IFPBaseOperations.FiscalPrintLastReceipt
        Throw New NotSupportedException()
    End Sub

    Public Sub NonFiscalReceiptOpen() Implements IFPBaseOperations.NonFiscalReceiptOpen
        Throw New NotSupportedException()
    End Sub

    Public Sub NonFiscalReceiptPrintText(ByVal Value As String) Implements IFPBaseOperations.NonFiscalReceiptPrintText
        Throw New NotSupportedException()
    End Sub

    Public Sub NonFiscalReceiptClose() Implements IFPBaseOperations.NonFiscalReceiptClose
        Throw New NotSupportedException()
    End Sub

    Public Sub PrintIdentificationBarcode(ByVal Number As Long, ByVal OperType As Integer) Implements IFPBaseOperations.PrintIdentificationBarcode
        Throw New NotSupportedException()
    End Sub

    Public Sub ClearText() Implements IFPBaseOperations.ClearText
        Throw New NotSupportedException()
    End Sub

    Public Sub SetText(ByVal Value As String) Implements IFPBaseOperations.SetText
        Throw New NotSupportedException()
    End Sub

    Public Function ScaleGetQuantity(ByVal Price As Double) As Double Implements IFPBaseOperations.ScaleGetQuantity
        Throw New NotSupportedException()
    End Function

    Public Sub ScaleItemPrograming(ByVal Code As String, ByVal Name As String, ByVal Quantity As Double, ByVal Price As Double, ByVal Barcode As String) Implements IFPBaseOperations.ScaleItemPrograming
        Throw New NotSupportedException()
    End Sub

    Public Function Report(ByVal rep As TReports, ByVal Param1 As Object, ByVal Param2 As Object) As Double Implements IFPBaseOperations.Report
        Throw New NotSupportedException()
    End Function

    Public Sub PayIn(ByVal Value As Double) Implements IFPBaseOperations.PayIn
        Throw New NotSupportedException()
    End Sub

    Public Sub PayOut(ByVal Value As Double) Implements IFPBaseOperations.PayOut
        Throw New NotSupportedException()
    End Sub

    Public Sub PrintFiscalHeaders(ByVal UnOff As Boolean) Implements IFPBaseOperations.PrintFiscalHeaders
        Throw New NotSupportedException()
    End Sub

    Public Sub PrintFiscalFooters(ByVal UnOff As Boolean) Implements IFPBaseOperations.PrintFiscalFooters
        Throw New NotSupportedException()
    End Sub

End Class

''' <summary>
''' The caller's part: a server whose fiscal printer slot holds the console driver.
''' </summary>
Public Class ExampleServer : Inherits FPBase
    Public Sub New()
        ' Fills only the FiscalDevices slot of the inherited driver array; the test shows an
        ' unfilled slot such as DisplayDevices reads back as Nothing.
        m_FPDriver(TDeviceType.FiscalDevices) = New ConsoleFiscalDriver()
    End Sub
End Class

Module Program
    Sub Main()
        Dim server As New ExampleServer()
        ' FPBase's default property, indexed by device type, returns the driver object placed in
        ' that slot by the constructor.
        Dim driver As IFPBaseOperations = server(TDeviceType.FiscalDevices)
        ' The calls must run in this order: open, items, payment, close.
        driver.FiscalReceiptOpen()
        driver.FiscalReceiptPrintItem("1001", "Bread", 1.25, 2, 1, 20)
        driver.FiscalReceiptPrintItem("1002", "Milk", 2.4, 1, 1, 20)
        driver.FiscalReceiptPayment(10, TPayType.Cash)
        driver.FiscalReceiptClose()
        ' Reads through DetailLine and prints "Bread, 2 x 1.25 = 2.50", which still exists because
        ' closing does not clear the lines.
        Console.WriteLine("Detail line 0 read back: " & driver(0))
    End Sub
End Module
