' Declares the Windows spooler entry points and structures needed to send raw bytes to a printer;
' the module keeps no state of its own. The caller passes the Integer handle from OpenPrinter to
' every other call. The spooler needs them in this order: OpenPrinter, StartDocPrinter,
' StartPagePrinter, WritePrinter, EndPagePrinter, EndDocPrinter, ClosePrinter.
Option Strict Off
Option Explicit On
Module Module1
	Public Structure DOCINFO
		Dim cbSize As Long
		Dim lpszDocName As String
		Dim lpszOutput As String
		Dim lpszDatatype As String
		Dim fwType As Long
	End Structure
	
	''' <summary>
	''' The ANSI alias makes the String fields of DOC_INFO_1 marshal as ANSI text. Level 1 tells the
	''' spooler that pDocInfo is a DOC_INFO_1. The call returns a job id, or zero on failure.
	''' </summary>
	Public Declare Function StartDocPrinter Lib "winspool.drv" Alias "StartDocPrinterA" (ByVal hPrinter As Integer, ByVal Level As Integer, ByRef pDocInfo As DOC_INFO_1) As Integer
	''' <summary>
	''' Valid only after StartDocPrinter has succeeded on the same handle.
	''' </summary>
	Public Declare Function StartPagePrinter Lib "winspool.drv" (ByVal hPrinter As Integer) As Integer
	''' <summary>
	''' Ends the job begun by StartDocPrinter, after EndPagePrinter.
	''' </summary>
	Public Declare Function EndDocPrinter Lib "winspool.drv" (ByVal hPrinter As Integer) As Integer
	
	Public Structure PRINTER_INFO_2
		Dim pServerName As String
		Dim pPrinterName As String
		Dim pShareName As String
		Dim pPortName As String
		Dim pDriverName As String
		Dim pComment As String
		Dim pLocation As String
		Dim pDevMode As Long
		Dim pSepFile As String
		Dim pPrintProcessor As String
		Dim pDatatype As String
		Dim pParameters As String
		Dim pSecurityDescriptor As Long
		Dim Attributes As Long
		Dim Priority As Long
		Dim DefaultPriority As Long
		Dim StartTime As Long
		Dim UntilTime As Long
		Dim Status As Long
		Dim JobsCount As Long
		Dim AveragePPM As Long
	End Structure
	
	''' <summary>
	''' Each value is a single bit, so one Status can combine several; 136 is OFFLINE (128) Or
	''' PAPER_JAM (8). READY is zero, so test it by equality, not with And.
	''' </summary>
	Public Enum Printer_Status
		PRINTER_STATUS_READY = 0
		PRINTER_STATUS_PAUSED = 1
		PRINTER_STATUS_ERROR = 2
		PRINTER_STATUS_PENDING_DELETION = 4
		PRINTER_STATUS_PAPER_JAM = 8
		PRINTER_STATUS_PAPER_OUT = 16
		PRINTER_STATUS_MANUAL_FEED = 32
		PRINTER_STATUS_PAPER_PROBLEM = 64
		PRINTER_STATUS_OFFLINE = 128
		PRINTER_STATUS_IO_ACTIVE = 256
		PRINTER_STATUS_BUSY = 512
		PRINTER_STATUS_PRINTING = 1024
		PRINTER_STATUS_OUTPUT_BIN_FULL = 2048
		PRINTER_STATUS_NOT_AVAILABLE = 4096
		PRINTER_STATUS_WAITING = 8192
		PRINTER_STATUS_PROCESSING = 16384
		PRINTER_STATUS_INITIALIZING = 32768
		PRINTER_STATUS_WARMING_UP = 65536
		PRINTER_STATUS_TONER_LOW = 131072
		PRINTER_STATUS_NO_TONER = 262144
		PRINTER_STATUS_PAGE_PUNT = 524288
		PRINTER_STATUS_USER_INTERVENTION = 1048576
		PRINTER_STATUS_OUT_OF_MEMORY = 2097152
		PRINTER_STATUS_DOOR_OPEN = 4194304
		PRINTER_STATUS_SERVER_UNKNOWN = 8388608
		PRINTER_STATUS_POWER_SAVE = 16777216
	End Enum
	
	Public Structure DOC_INFO_1
		Dim pDocName As String
		Dim pOutputFile As String
		Dim pDatatype As String
	End Structure
	
	Public Const CCHDEVICENAME As Integer = 32
	Public Const CCHFORMNAME As Integer = 32
	
	Public Structure DEVMODE
		Dim dmDeviceName As String
		Dim dmSpecVersion As Integer
		Dim dmDriverVersion As Integer
		Dim dmSize As Integer
		Dim dmDriverExtra As Integer
		Dim dmFields As Long
		Dim dmOrientation As Integer
		Dim dmPaperSize As Integer
		Dim dmPaperLength As Integer
		Dim dmPaperWidth As Integer
		Dim dmScale As Integer
		Dim dmCopies As Integer
		Dim dmDefaultSource As Integer
		Dim dmPrintQuality As Integer
		Dim dmColor As Integer
		Dim dmDuplex As Integer
		Dim dmYResolution As Integer
		Dim dmTTOption As Integer
		Dim dmCollate As Integer
		Dim dmFormName As String
		Dim dmUnusedPadding As Integer
		Dim dmBitsPerPel As Integer
		Dim dmPelsWidth As Long
		Dim dmPelsHeight As Long
		Dim dmDisplayFlags As Long
		Dim dmDisplayFrequency As Long
	End Structure
	
	Public Structure PRINTER_DEFAULTS
		Dim pDatatype As String
		Dim pDevMode As IntPtr
		Dim DesiredAccess As Integer
	End Structure
	
	Public Const STANDARD_RIGHTS_REQUIRED As Integer = 983040
	Public Const PRINTER_ACCESS_ADMINISTER As Integer = &H4
	Public Const PRINTER_ACCESS_USE As Integer = &H8
	''' <summary>
	''' &amp;HF0000 Or &amp;H4 Or &amp;H8 gives &amp;HF000C, which is 983052.
	''' </summary>
	Public Const PRINTER_ALL_ACCESS As Integer = (STANDARD_RIGHTS_REQUIRED Or PRINTER_ACCESS_ADMINISTER Or PRINTER_ACCESS_USE)
	
	''' <summary>
	''' On success phPrinter receives the handle for every later call, and the return value is
	''' nonzero. The handle stays open until ClosePrinter.
	''' </summary>
	Public Declare Function OpenPrinter Lib "winspool.drv"  Alias "OpenPrinterA"(ByVal pPrinterName As String, ByRef phPrinter As Integer, ByRef pDefault As PRINTER_DEFAULTS) As Integer
	
	''' <summary>
	''' cdBuf is how many bytes of pBuf to send. pcWritten receives the count the spooler accepted,
	''' which can be smaller.
	''' </summary>
	Public Declare Function WritePrinter Lib "winspool.drv" (ByVal hPrinter As Integer, ByVal pBuf() As Byte, ByVal cdBuf As Integer, ByRef pcWritten As Long) As Integer
	''' <summary>
	''' Releases the handle from OpenPrinter, so it comes last.
	''' </summary>
	Public Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As Integer) As Integer
	''' <summary>
	''' Closes the page opened by StartPagePrinter and must precede EndDocPrinter.
	''' </summary>
	Public Declare Function EndPagePrinter Lib "winspool.drv" (ByVal hPrinter As Integer) As Integer
End Module
