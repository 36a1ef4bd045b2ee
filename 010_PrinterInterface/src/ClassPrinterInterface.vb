' Builds printer command streams for three printer models (enum values 1 to 3) by filling text
' templates whose *|name|* placeholders are replaced with values converted to each model's units,
' padding and ranges. Every Send method checks Config.Model, picks that model's template,
' normalises its arguments, raises its event and appends the encoded bytes to one shared Output
' buffer, so the order of calls is the order of commands until ClearOutput empties it. Picture
' uploads fill per-model registries that SendPutPicture reads later: model 3 needs the slot index
' assigned at upload and model 2 uses the stored picture height. QR codes are emitted for model 1
' only.
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Drawing.Imaging

''' <summary>
''' Holds the configuration, label size, picture registries and accumulated output; model 0 (None)
''' makes every Send method return without writing anything.
''' </summary>
Public Class ClassPrinterInterface
	''' <summary>
	''' Header template for model 1; SendHeader fills width, height, gap, speed, density, direction,
	''' peel, cutter and ribbon, with sizes written using a dot as decimal separator.
	''' </summary>
	Const TSC_LP542Plus_Header As String = _
	"SIZE *|width|* mm, *|height|* mm" & vbCrLf & _
	"CODEPAGE 1252" & vbCrLf & _
	"GAP *|gap|* mm,0.00 mm" & vbCrLf & _
	"SPEED *|SPEED|*.0" & vbCrLf & _
	"DENSITY *|DENSITY|*" & vbCrLf & _
	"DIRECTION *|DIRECTION|*" & vbCrLf & _
	"REFERENCE 0" & vbCrLf & _
	"OFFSET 0" & vbCrLf & _
	"SHIFT 0" & vbCrLf & _
	"SET PEEL *|PEEL|*" & vbCrLf & _
	"SET CUTTER *|CUTTER|*" & vbCrLf & _
	"SET RIBBON *|RIBBON|*" & vbCrLf & _
	"CLS" & vbCrLf

	''' <summary>
	''' Header template for model 2; it contains none of the placeholders SendHeader replaces, so it
	''' is appended unchanged.
	''' </summary>
	Const DATAMAX_I_Class_Header As String = _
	Chr(2) & "M3000" & vbCr & _
	Chr(2) & "f399" & vbCr & _
	Chr(2) & "O0212" & vbCr & _
	Chr(2) & "V0" & vbCr & _
	"D" & vbCr & _
	Chr(2) & "L" & vbCr & _
	"D11" & vbCr & _
	Chr(2) & "PD" & vbCr & _
	"SF" & vbCr & _
	"z" & vbCr

	''' <summary>
	''' Header template for model 3; only *|gap|* is filled, with Gap times 7.5, placed after the
	''' minus sign already in the template.
	''' </summary>
	Const ITALORA_witty280_Header As String = _
	"?67&0" & vbCrLf & _
	"?69&0" & vbCrLf & _
	"?07&80" & vbCrLf & _
	"?51&0" & vbCrLf & _
	"?77&0" & vbCrLf & _
	"?27&" & vbCrLf & _
	"?81&0" & vbCrLf & _
	"?08&0" & vbCrLf & _
	"?43&0" & vbCrLf & _
	"?44&1" & vbCrLf & _
	"?60&1" & vbCrLf & _
	"?76&00000000" & vbCrLf & _
	"?68&0" & vbCrLf & _
	"?06&-*|gap|*" & vbCrLf & _
	"?83&0,0,0" & vbCrLf & _
	"?83&0,1,0" & vbCrLf & _
	"?83&0,2,0" & vbCrLf & _
	"?83&0,3,0" & vbCrLf & _
	"?83&1,0,0" & vbCrLf & _
	"?83&1,1,0" & vbCrLf & _
	"?83&1,2,0" & vbCrLf & _
	"?83&1,3,0" & vbCrLf & _
	"?83&1,4,0" & vbCrLf & _
	"?83&1,5,0" & vbCrLf & _
	"?20&2,0" & vbCrLf & _
	"?20&3,0" & vbCrLf & _
	"?12&1" & vbCrLf & _
	"?22&0,412,1,1,0" & vbCrLf & _
	"?09&2" & vbCrLf & _
	"?10&1" & vbCrLf & _
	"?11&2" & vbCrLf & _
	"?13&2" & vbCrLf


	''' <summary>
	''' Footer templates for the three models; SendFooter replaces *|copies|* with the quantity,
	''' zero-padded to five digits for model 2 only.
	''' </summary>
	Const TSC_LP542Plus_Footer As String = _
	"PRINT *|copies|*,1" & vbCrLf
	Const DATAMAX_I_Class_Footer As String = _
	"W" & vbCr & _
	"Q*|copies|*" & vbCr & _
	"E" & vbCr
	Const ITALORA_witty280_Footer As String = _
	"?50&0" & vbCrLf & _
	"?14&*|copies|*" & vbCrLf

	''' <summary>
	''' Model 1 text command; font and content sit inside double quotes, which is why SendText turns
	''' quotes in the text into two single quotes.
	''' </summary>
	Const TSC_LP542Plus_Text As String = _
	"TEXT *|x|*,*|y|*,""*|font|*"",*|rotation|*,*|x-stretch|*,*|y-stretch|*,""*|content|*""" & vbCrLf
	''' <summary>
	''' Model 2 text command joins its fields with no separators, so SendText pads x and y to four
	''' digits and keeps rotation and stretch to one digit to hold each field at a fixed position.
	''' </summary>
	Const DATAMAX_I_Class_Text As String = _
	"*|rotation|**|font|**|x-stretch|**|y-stretch|**|var_font|**|y|**|x|**|content|*" & vbCrLf
	''' <summary>
	''' Model 3 text command; the rotation digit is followed by a literal 0, where the barcode
	''' template has a 1 instead.
	''' </summary>
	Const ITALORA_witty280_Text As String = _
	"?52&*|rotation|*0,*|x|*,*|y|*,*|font|*,*|x-stretch|**|y-stretch|*;*|content|*" & vbCrLf

	''' <summary>
	''' Picture placement templates: models 1 and 2 reference the picture by file name, model 3 by
	''' the slot index recorded at upload.
	''' </summary>
	Const TSC_LP542Plus_PutPicture As String = _
	"PUTBMP *|x|*,*|y|*,""*|filename|*""" & vbCrLf
	Const DATAMAX_I_Class_PutPicture As String = _
	"1Y11000*|y|**|x|**|filename|*" & vbCrLf
	Const ITALORA_witty280_PutPicture As String = _
	"?38&*|index|*,*|x|*,*|y|*" & vbCrLf

	''' <summary>
	''' Each upload template holds *|picture-stream|*, where SendUploadPicture splices the raw
	''' picture bytes between the encoded text before and after it; without that placeholder the
	''' upload throws.
	''' </summary>
	Const TSC_LP542Plus_UploadPicture As String = _
	"DOWNLOAD ""*|name|*"",*|size|*,*|picture-stream|*" & vbCrLf
	Const DATAMAX_I_Class_UploadPicture As String = _
	Chr(1) & "D" & vbCr & _
	Chr(2) & "IA*|format|**|name|*" & vbCr & _
	"*|picture-stream|*" & vbCr
	Const ITALORA_witty280_UploadPicture As String = _
	"?80&2" & vbCrLf & _
	"?37&*|index|*" & vbCrLf & _
	"*|picture-stream|*" & _
	"?37&." & vbCrLf

	''' <summary>
	''' Line templates; model 2 packs fixed-width fields with no separators, so SendLine zero-pads
	''' them.
	''' </summary>
	Const TSC_LP542Plus_Line As String = _
	"BAR *|x|*,*|y|*,*|width|*,*|thickness|*" & vbCrLf
	Const DATAMAX_I_Class_Line As String = _
	"1X11000*|y|**|x|*l*|width|**|thickness|*" & vbCrLf
	Const ITALORA_witty280_Line As String = _
	"?15&*|x|*,*|y|*,*|width|*,2,*|thickness|*" & vbCrLf

	''' <summary>
	''' Only the model 1 barcode template uses density and the human-readable flag; the other models
	''' ignore those arguments.
	''' </summary>
	Const TSC_LP542Plus_Barcode As String = _
	"BARCODE *|x|*,*|y|*,""*|type|*"",*|height|*,*|readable|*,*|rotation|*,*|density|*,*|density_tot|*,""*|content|*""" & vbCrLf
	Const DATAMAX_I_Class_Barcode As String = _
	"*|rotation|**|type|*33*|height|**|y|**|x|**|content|*" & vbCrLf
	Const ITALORA_witty280_Barcode As String = _
	"?52&*|rotation|*1,*|x|*,*|y|*,*|type|*,*|height|*;*|content|*" & vbCrLf

	''' <summary>
	''' Box templates: model 1 takes start and end corners, model 2 width, height and the thickness
	''' twice, model 3 height before width.
	''' </summary>
	Const TSC_LP542Plus_Box As String = _
	"BOX *|x|*,*|y|*,*|end-x|*,*|end-y|*,*|thickness|*" & vbCrLf
	Const DATAMAX_I_Class_Box As String = _
	"1X11000*|y|**|x|*b*|width|**|height|**|thickness|**|thickness|*" & vbCrLf
	Const ITALORA_witty280_Box As String = _
	"?46&*|x|*,*|y|*,*|height|*,*|width|*,*|thickness|*" & vbCrLf

	''' <summary>
	''' QR code template, used only for model 1; every field other than the placeholders is fixed.
	''' </summary>
	Const TSC_LP542Plus_QRcode As String = _
	"QRCODE *|x|*,*|y|*,H,*|cellsize|*,A,*|rotation|*,M2,S7,""*|content|*""" & vbCrLf

	''' <summary>
	''' Model 1 font table: each entry is the font value sent, then x and y offsets added to the
	''' text position, separated by semicolons; the index is the _Font argument of SendText.
	''' </summary>
	Dim TSC_LP542Plus_Fonts() As String = {"0;0;0", "1;4;5", "2;3;4", "3;5;3", "4;7;7", "5;12;10", "6;0;0", "7;0;0", "8;0;0", "ROMAN.TTF;0;0"}
	''' <summary>
	''' Model 2 font table: font value, x offset, y offset and a three-character variable font code
	''' per entry; only entries with exactly four fields are used.
	''' </summary>
	Dim DATAMAX_I_Class_Fonts() As String = {"9;10;13;002", "1;10;13;002", "2;6;18;002", "4;8;32;002", "9;10;11;001"}
	Dim ITALORA_witty280_Fonts() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15"}
	''' <summary>
	''' Upload slots for model 3, indices 0 to 1000; each holds a picture file name or an empty
	''' string, and a name's index is what SendPutPicture sends.
	''' </summary>
	Dim ItaloraPictures(1000) As String
	''' <summary>
	''' Model 2 picture registry filled by GetBitmapStream with the file name without directory and
	''' the pixel size; SendPutPicture uses the height to shift the picture position.
	''' </summary>
	Dim DatamaxPictures As New List(Of stDatamaxPicture)
	''' <summary>
	''' Added to x for model 2 pictures and lines only; text, barcodes and boxes are not shifted by
	''' it.
	''' </summary>
	Private DATAMAX_I_OFFSET_X_IMAGES As Integer = 15
	Private DATAMAX_I_OFFSET_X_LINES As Integer = 15
	''' <summary>
	''' Accumulated command bytes; starts as an empty array (upper bound -1) and only grows through
	''' WriteOut until ClearOutput.
	''' </summary>
	Private _Output(-1) As Byte

	Private m_Config As New ClassPrinterConfig
	''' <summary>
	''' Label defaults; width and height reach the header for model 1, height and gap for model 2,
	''' and only gap for model 3.
	''' </summary>
	Private m_LabelWidth As Decimal = 80
	Private m_LabelHeight As Decimal = 20
	Private m_Gap As Decimal = 3

	''' <summary>
	''' Each event is raised after its command has been built and just before its bytes are
	''' appended, with only the sender passed.
	''' </summary>
	Event OnSendingHeader(ByVal sender As Object)
	Event OnSendingFooter(ByVal sender As Object)
	Event OnSendingText(ByVal sender As Object)
	Event OnSendingUploadPicture(ByVal sender As Object)
	Event OnSendingPutPicture(ByVal sender As Object)
	Event OnSendingBarcode(ByVal sender As Object)
	Event OnSendingLine(ByVal sender As Object)
	Event OnSendingBox(ByVal sender As Object)
	Event OnSendingQRcode(ByVal sender As Object)

	Public Enum ePrintDirection As Byte
		Up = 0
		Down = 1
	End Enum

	Public Enum eTransferModes
		THERMAL = 0
		DIRECT = 1
	End Enum

	''' <summary>
	''' Values 1 to 3 match the Code column of GetModels and select the branch in every Send method.
	''' </summary>
	Public Enum ePrinterModel
		None = 0
		TSC_LP542Plus = 1
		DATAMAX_I_Class = 2
		ITALORA_witty280 = 3
	End Enum

	''' <summary>
	''' Model 1 maps every value to its own code; models 2 and 3 distinguish only B_3OF9 and treat
	''' the rest like EAN128.
	''' </summary>
	Public Enum eBarcodeTypes
		B_3OF9 = 0
		EAN8 = 1
		EAN13 = 2
		EAN14 = 3
		EAN128 = 4
		UPCA = 5
		UPCE = 6
		CODABAR = 7
		POSTNET = 8
		MSI = 9
		PLESSEY = 10
		ITF14 = 11
		CODE128 = 12
	End Enum

	Public Property Config() As ClassPrinterConfig
		Get
			Return m_Config
		End Get
		Set(ByVal value As ClassPrinterConfig)
			m_Config = value
		End Set
	End Property

	Public Property LabelWidth() As Decimal
		Get
			Return m_LabelWidth
		End Get
		Set(ByVal Value As Decimal)
			m_LabelWidth = Value
		End Set
	End Property

	Public Property LabelHeight() As Decimal
		Get
			Return m_LabelHeight
		End Get
		Set(ByVal value As Decimal)
			m_LabelHeight = value
		End Set
	End Property

	Public Property Gap() As Decimal
		Get
			Return m_Gap
		End Get
		Set(ByVal Value As Decimal)
			m_Gap = Value
		End Set
	End Property

	Public ReadOnly Property CurrentModelName() As String
		Get
			Return GetCurrentModelName()
		End Get
	End Property

	''' <summary>
	''' ReDim Preserve in WriteOut allocates a new array on each append, so a reference taken from
	''' here earlier does not see later commands.
	''' </summary>
	Public ReadOnly Property Output() As Byte()
		Get
			Return _Output
		End Get
	End Property

	''' <summary>
	''' Registry entry for a model 2 picture; Width and Height stay 0 when the file cannot be opened
	''' as a bitmap.
	''' </summary>
	Private Structure stDatamaxPicture
		Public FileName As String
		Public Width As Integer
		Public Height As Integer
	End Structure

	''' <summary>
	''' All constructors fill ItaloraPictures with empty strings, because the slot searches call
	''' ToUpper on every slot and would fail on Nothing.
	''' </summary>
	Sub New()
		Try
			InitializeItaloraPicturesArray()
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Sets the model on the default configuration object created by the field initialiser.
	''' </summary>
	Sub New(ByVal _Model As ePrinterModel)
		Config.Model = _Model
		InitializeItaloraPicturesArray()
	End Sub

	''' <summary>
	''' Uses the caller's configuration in place of the default one.
	''' </summary>
	Sub New(ByVal _PrinterConfig As ClassPrinterConfig)
		Try
			Config = _PrinterConfig
			InitializeItaloraPicturesArray()
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Builds the model's header from its template and appends it; it is the only method that reads
	''' LabelWidth, LabelHeight and Gap.
	''' </summary>
	Public Sub SendHeader()
		Dim Header As String = ""
		Dim _LabelWidthmm As String = ""
		Dim _LabelHeightmm As String = ""
		Dim _LabelGapmm As String = ""

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					Header = TSC_LP542Plus_Header
					' ToString follows the current culture, so a comma decimal separator is turned
					' into a dot, e.g. 80,5 becomes 80.5.
					_LabelWidthmm = Me.LabelWidth.ToString.Replace(",", ".")
					_LabelHeightmm = Me.LabelHeight.ToString.Replace(",", ".")
					Header = Header.Replace("*|SPEED|*", Me.Config.PrintSpeed.ToString)
					Header = Header.Replace("*|DENSITY|*", Me.Config.Density.ToString)
					If Me.Config.Direction = ePrintDirection.Down Then
						Header = Header.Replace("*|DIRECTION|*", "1")
					Else
						Header = Header.Replace("*|DIRECTION|*", "0")
					End If
					If Me.Config.UsePeel Then
						Header = Header.Replace("*|PEEL|*", "ON")
					Else
						Header = Header.Replace("*|PEEL|*", "OFF")
					End If
					If Me.Config.UseCutter Then
						Header = Header.Replace("*|CUTTER|*", "ON")
					Else
						Header = Header.Replace("*|CUTTER|*", "OFF")
					End If
					If Me.Config.TransferMode = eTransferModes.THERMAL Then
						Header = Header.Replace("*|RIBBON|*", "ON")
					Else
						Header = Header.Replace("*|RIBBON|*", "OFF")
					End If
					_LabelGapmm = Me.Gap.ToString.Replace(",", ".")

				Case ePrinterModel.DATAMAX_I_Class
					Header = DATAMAX_I_Class_Header
					Dim _mmLabelHeight As Decimal
					_mmLabelHeight = Me.LabelHeight
					' Height scaled by 25 and capped at 9999: 20 gives 20*10*2.5 = 500, written as
					' 0500.
					_mmLabelHeight = Convert.ToDouble(_mmLabelHeight * 10) * 2.5
					If _mmLabelHeight > 9999 Then
						_mmLabelHeight = 9999
					End If
					_LabelHeightmm = Convert.ToInt32(_mmLabelHeight).ToString().PadLeft(4, "0"c)
					' Gap times 10 in three digits: 3 gives 030.
					_LabelGapmm = Convert.ToInt32(Me.Gap * 10).ToString.PadLeft(3, "0"c)

				Case ePrinterModel.ITALORA_witty280
					Header = ITALORA_witty280_Header
					' CInt rounds half to even, so a gap of 3 gives 22.5 and then 22.
					_LabelGapmm = (CInt((Me.Gap * 7.5))).ToString

				Case Else
					Exit Sub
			End Select

			' Placeholders missing from a template are left untouched, so filling all three for
			' every model has no effect where they are absent.
			Header = Header.Replace("*|width|*", _LabelWidthmm)
			Header = Header.Replace("*|height|*", _LabelHeightmm)
			Header = Header.Replace("*|gap|*", _LabelGapmm)

			RaiseEvent OnSendingHeader(Me)

			WriteOut(Header)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Appends the footer with the copies count; Quantity is written as given.
	''' </summary>
	Public Sub SendFooter(Optional ByVal Quantity As Integer = 1)
		Dim LabelQuantity As String = ""
		Dim Footer As String = ""

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					Footer = TSC_LP542Plus_Footer
					LabelQuantity = Quantity.ToString
				Case ePrinterModel.DATAMAX_I_Class
					Footer = DATAMAX_I_Class_Footer
					' Model 2 takes five digits: 3 becomes 00003.
					LabelQuantity = (Quantity.ToString).PadLeft(5, "0"c)
				Case ePrinterModel.ITALORA_witty280
					Footer = ITALORA_witty280_Footer
					LabelQuantity = Quantity.ToString
				Case Else
					Exit Sub
			End Select
			Footer = Footer.Replace("*|copies|*", LabelQuantity)

			RaiseEvent OnSendingFooter(Me)
			WriteOut(Footer)
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Config offsets are added to x and y with negatives clamped to 0, line breaks become spaces,
	''' then each model converts font, position, rotation and stretch to its own form before the
	''' placeholders are filled.
	''' </summary>
	Public Sub SendText(ByVal _x As Integer, ByVal _y As Integer, _
	ByVal _Font As Integer, ByVal _Rotation As Integer, ByVal _XStretch As Integer, ByVal _YStretch As Integer, ByVal _Text As String)
		Dim Command As String = ""
		Dim _FontValue As String = ""
		Dim _VariableFontValue As String = ""
		Dim _xValue As String = ""
		Dim _yValue As String = ""
		Dim _rotationValue As String = ""
		Dim _xStretchValue As String = ""
		Dim _yStretchValue As String = ""
		Dim _FontList() As String = {}

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			_x += Me.Config.X_OFFSET
			If _x < 0 Then _x = 0
			_y += Me.Config.Y_OFFSET
			If _y < 0 Then _y = 0

			' An empty text becomes one space so the content field of the command is never empty.
			If _Text = "" Then _Text = " "
			_Text = _Text.Replace(vbLf, " ").Replace(vbCr, " ")

			Dim i As Integer
			Dim FontXoffset As Integer = 0
			Dim FontYoffset As Integer = 0

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					Command = TSC_LP542Plus_Text
					_FontValue = "1"
					Array.Resize(_FontList, TSC_LP542Plus_Fonts.Length)
					Array.Copy(TSC_LP542Plus_Fonts, _FontList, TSC_LP542Plus_Fonts.Length)
					' Offsets are read before the loop below strips each entry down to its font
					' value; e.g. _Font 1 (entry 1;4;5) at x 10, y 10 sends font 1 at 14,15.
					If _Font >= 0 And _Font < _FontList.Length Then FontXoffset = _FontList(_Font).Split(";"c)(1)
					If _Font >= 0 And _Font < _FontList.Length Then FontYoffset = _FontList(_Font).Split(";"c)(2)
					For i = 0 To _FontList.Length - 1
						_FontList(i) = _FontList(i).Split(";"c)(0)
					Next
					_xValue = (_x + FontXoffset).ToString
					_yValue = (_y + FontYoffset).ToString
					' Rounds to the nearest multiple of 90 with CInt rounding half to even: 100
					' gives 90, 135 gives 180, 360 or more becomes 0, negatives become 0.
					_Rotation = 90 * CInt(_Rotation / 90)
					If _Rotation < 0 Then _Rotation = 0
					If _Rotation > 270 Then _Rotation = 0
					_rotationValue = _Rotation.ToString
					If _XStretch < 1 Then _XStretch = 1
					_xStretchValue = _XStretch.ToString
					If _YStretch < 1 Then _YStretch = 1
					_yStretchValue = _YStretch.ToString
					_Text = _Text.Replace("""", "''")

				Case ePrinterModel.DATAMAX_I_Class
					Command = DATAMAX_I_Class_Text
					_FontValue = "0"
					_VariableFontValue = "002"
					Array.Resize(_FontList, DATAMAX_I_Class_Fonts.Length)
					Array.Copy(DATAMAX_I_Class_Fonts, _FontList, DATAMAX_I_Class_Fonts.Length)
					Dim Fontsplit() As String
					Dim _FontX As Integer = 0
					Dim _FontY As Integer = 0
					' Entries not split into exactly four fields keep their whole text and give no
					' offsets.
					For i = 0 To _FontList.Length - 1
						Fontsplit = _FontList(i).Split(";"c)
						If Fontsplit.Length = 4 Then
							_FontList(i) = Fontsplit(0)
							If _Font = i And IsNumeric(Fontsplit(1)) Then _FontX = Fontsplit(1)
							If _Font = i And IsNumeric(Fontsplit(2)) Then _FontY = Fontsplit(2)
							If _Font = i Then _VariableFontValue = Fontsplit(3)
						End If
					Next
					_x += _FontX
					If _x < 0 Then _x = 0
					_xValue = _x.ToString.PadLeft(4, "0"c)
					_y = _y
					If _y < 0 Then _y = 0
					' Mirrors y against 80 and lifts it by the font height scaled by stretch: y
					' 10, font 0 (height 13), stretch 1 gives 80-10-13 = 57; stretch 2 scales 13
					' by 2*0.85 = 1.7, giving 70-22.1, stored as 48. The formula uses the stretch
					' argument before the 1 to 9 clamp below.
					_y = (80 - _y) - (_FontY * (_YStretch * (1.0 - (0.15 * (_YStretch - 1)))))
					_yValue = _y.ToString.PadLeft(4, "0"c)
					' Maps 0, 90, 180 and 270 degrees to 1, 2, 3 and 4, clamped to that range.
					_Rotation = CInt(_Rotation / 90) + 1
					If _Rotation < 1 Then _Rotation = 1
					If _Rotation > 4 Then _Rotation = 4
					_rotationValue = _Rotation.ToString
					If _XStretch < 1 Then _XStretch = 1
					If _XStretch > 9 Then _XStretch = 9
					_xStretchValue = _XStretch.ToString
					If _YStretch < 1 Then _YStretch = 1
					If _YStretch > 9 Then _YStretch = 9
					_yStretchValue = _YStretch.ToString

				Case ePrinterModel.ITALORA_witty280
					Command = ITALORA_witty280_Text
					_FontValue = "0"
					' The table is used directly, not copied; it is only read.
					_FontList = ITALORA_witty280_Fonts
					_xValue = _x.ToString
					_yValue = _y.ToString
					' Same 1 to 4 mapping as model 2, except that 270 degrees (4) is sent as 0.
					_Rotation = CInt(_Rotation / 90) + 1
					If _Rotation < 1 Then _Rotation = 1
					If _Rotation > 4 Then _Rotation = 4
					If _Rotation = 4 Then _Rotation = 0
					_rotationValue = _Rotation.ToString
					If _XStretch < 1 Then _XStretch = 1
					If _XStretch > 9 Then _XStretch = 9
					_xStretchValue = _XStretch.ToString
					If _YStretch < 1 Then _YStretch = 1
					If _YStretch > 9 Then _YStretch = 9
					_yStretchValue = _YStretch.ToString

				Case Else
					Exit Sub
			End Select

			' An index outside the table keeps the model default: font 1 for model 1, 0 for the
			' others.
			If _Font >= 0 And _Font < _FontList.Length Then _FontValue = _FontList(_Font)

			Command = Command.Replace("*|x|*", _xValue)
			Command = Command.Replace("*|y|*", _yValue)
			Command = Command.Replace("*|font|*", _FontValue)
			Command = Command.Replace("*|var_font|*", _VariableFontValue)
			Command = Command.Replace("*|rotation|*", _rotationValue)
			Command = Command.Replace("*|x-stretch|*", _xStretchValue)
			Command = Command.Replace("*|y-stretch|*", _yStretchValue)
			Command = Command.Replace("*|content|*", _Text.ToString)

			RaiseEvent OnSendingText(Me)
			WriteOut(Command)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Registers a picture and, when LoadAndSend is true, appends its upload command; with False
	''' the registries are still updated (model 3 slot, model 2 size), so a later SendPutPicture
	''' finds the picture though no upload bytes were written.
	''' </summary>
	Public Sub SendUploadPicture(ByVal _FileName As String, ByVal LoadAndSend As Boolean)
		Dim UploadPictureCommand As String = ""
		Dim _FormatValue As String = ""
		Dim PictureIndex As Integer = 0
		Dim ItaloraPictureFile As FileInfo = Nothing
		Dim PictureName As String

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			' The path is uppercased first, so every name recorded or sent from here on is in
			' upper case.
			_FileName = _FileName.ToUpper

			Try
				ItaloraPictureFile = New FileInfo(_FileName)
			Catch ex As Exception
				Throw ex
			End Try
			If Not ItaloraPictureFile.Exists Then Throw New Exception("Picture file '" & _FileName & "' does not exist.")

			PictureName = ItaloraPictureFile.Name

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					UploadPictureCommand = TSC_LP542Plus_UploadPicture
					' Model 1 receives the picture as PCX, so the uploaded name gets a .PCX
					' extension whatever the source type.
					PictureName = PictureName.Substring(0, PictureName.LastIndexOf(".")) & ".PCX"
				Case ePrinterModel.DATAMAX_I_Class
					UploadPictureCommand = DATAMAX_I_Class_UploadPicture
					If _FileName.Substring(_FileName.LastIndexOf(".")).ToUpper = ".BMP" Then
						_FormatValue = "B"
					ElseIf _FileName.Substring(_FileName.LastIndexOf(".")).ToUpper = ".PCX" Then
						_FormatValue = "p"
					Else
						Throw New Exception("Picture file must be in BMP or PCX format.")
					End If
				Case ePrinterModel.ITALORA_witty280
					UploadPictureCommand = ITALORA_witty280_UploadPicture
					Try
						If Not _FileName.Substring(_FileName.LastIndexOf(".")).ToUpper = ".BMP" Then Throw New Exception("Picture file must be in BMP format.")
						Dim FI As New FileInfo(_FileName)
						' Takes the slot already holding this name, otherwise one past the last
						' occupied slot met: with A.BMP and B.BMP in slots 0 and 1, C.BMP gets 2
						' and B.BMP gets 1. An index past 999 wraps to 0, overwriting that slot.
						For PictureSlot As Integer = 0 To ItaloraPictures.Length - 1
							If ItaloraPictures(PictureSlot).ToUpper = FI.Name.ToUpper Then
								PictureIndex = PictureSlot
								Exit For
							End If
							If ItaloraPictures(PictureSlot).ToString <> "" Then PictureIndex = PictureSlot + 1
						Next
						If PictureIndex > 999 Then PictureIndex = 0
						ItaloraPictures(PictureIndex) = FI.Name
					Catch ex As Exception
						Throw ex
					End Try
				Case Else
					Exit Sub
			End Select

			UploadPictureCommand = UploadPictureCommand.Replace("*|name|*", PictureName)

			Dim PictureStream() As Byte = GetBitmapStream(_FileName)
			' The size is the byte count of the picture stream after its trailing zero has been
			' trimmed.
			UploadPictureCommand = UploadPictureCommand.Replace("*|size|*", PictureStream.Length)
			UploadPictureCommand = UploadPictureCommand.Replace("*|format|*", _FormatValue)
			UploadPictureCommand = UploadPictureCommand.Replace("*|index|*", PictureIndex.ToString)

			' Splits the filled template at the stream placeholder so only the text parts go
			' through ConvertToByte, while the picture bytes are copied unchanged and kept out of
			' any string conversion.
			Dim StreamPos As Integer
			StreamPos = UploadPictureCommand.IndexOf("*|picture-stream|*")
			If StreamPos = -1 Then Throw New Exception("Picture-stream not fouded in format string.")
			Dim FirstPartOfCommand As String = UploadPictureCommand.Substring(0, StreamPos)
			Dim SecondPartOfCommand As String = UploadPictureCommand.Substring(StreamPos + "*|picture-stream|*".Length)

			Dim FirstPartOfCommandByte() As Byte = ConvertToByte(FirstPartOfCommand)
			Dim SecondPartOfCommandByte() As Byte = ConvertToByte(SecondPartOfCommand)

			' Buffer sized for the three parts; the loops fill it in order with one running index.
			Dim UploadOutput(FirstPartOfCommandByte.Length + PictureStream.Length + SecondPartOfCommandByte.Length - 1) As Byte
			Dim index As Long = 0
			For Each b As Byte In FirstPartOfCommandByte
				UploadOutput(index) = b
				index += 1
			Next
			For Each b As Byte In PictureStream
				UploadOutput(index) = b
				index += 1
			Next
			For Each b As Byte In SecondPartOfCommandByte
				UploadOutput(index) = b
				index += 1
			Next

			' Raised even when LoadAndSend is False and nothing is appended.
			RaiseEvent OnSendingUploadPicture(Me)
			If LoadAndSend Then
				WriteOut(UploadOutput)
			End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Places a registered picture; for models 2 and 3 the name must match the bare file name
	''' recorded at upload, since both lookups compare against a name with no directory.
	''' </summary>
	Public Sub SendPutPicture(ByVal _x As Integer, ByVal _y As Integer, ByVal _FileName As String)
		Dim PutPictureCommand As String = ""
		Dim _xValue As String = ""
		Dim _yValue As String = ""
		Dim PictureIndex As Integer = -1

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			_x += Me.Config.X_OFFSET
			If _x < 0 Then _x = 0
			_y += Me.Config.Y_OFFSET
			If _y < 0 Then _y = 0

			_FileName = _FileName.ToUpper

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					PutPictureCommand = TSC_LP542Plus_PutPicture
					' The extension is forced to .PCX to match the upload name, so the command
					' keyword becomes PUTPCX.
					_FileName = _FileName.Substring(0, _FileName.LastIndexOf(".")) & ".PCX"
					If _FileName.Substring(_FileName.LastIndexOf(".")).ToUpper = ".PCX" Then
						PutPictureCommand = PutPictureCommand.Replace("PUTBMP", "PUTPCX")
					End If
					_xValue = _x.ToString
					_yValue = _y.ToString
				Case ePrinterModel.DATAMAX_I_Class
					PutPictureCommand = DATAMAX_I_Class_PutPicture
					Dim _CartouchHeight As Integer = 0
					' Uses the height of the first registry entry with this name; an unregistered
					' picture gives 0.
					For Each sPic As stDatamaxPicture In DatamaxPictures
						If sPic.FileName.Trim.ToUpper = _FileName.Trim.ToUpper Then
							' Height scaled by 0.33 and rounded on assignment: 60 pixels gives
							' 19.8, stored as 20; with y 10 the picture goes to 80-10-20 = 50,
							' written 0050, beside x plus the offset of 15.
							_CartouchHeight = sPic.Height * 0.33
							Exit For
						End If
					Next
					_xValue = (_x + DATAMAX_I_OFFSET_X_IMAGES).ToString.PadLeft(4, "0"c)
					_y = ((80 - _y) - _CartouchHeight)
					_yValue = _y.ToString.PadLeft(4, "0"c)
				Case ePrinterModel.ITALORA_witty280
					PutPictureCommand = ITALORA_witty280_PutPicture
					For PictureSlot As Integer = 0 To ItaloraPictures.Length - 1
						If ItaloraPictures(PictureSlot).ToUpper = _FileName.ToUpper Then
							PictureIndex = PictureSlot
							Exit For
						End If
					Next
					' Model 3 can only place a picture by slot, so an unknown name stops the call
					' with an exception.
					If PictureIndex < 0 Then Throw New Exception("Picture '" & _FileName & "' has not been uploaded to printer memory. Unable to print.")
					_xValue = _x.ToString
					_yValue = _y.ToString
				Case Else
					Exit Sub
			End Select

			PutPictureCommand = PutPictureCommand.Replace("*|x|*", _xValue)
			PutPictureCommand = PutPictureCommand.Replace("*|y|*", _yValue)
			PutPictureCommand = PutPictureCommand.Replace("*|filename|*", _FileName)
			' PictureIndex stays -1 except for model 3; the other templates have no index
			' placeholder.
			PutPictureCommand = PutPictureCommand.Replace("*|index|*", PictureIndex.ToString)

			RaiseEvent OnSendingPutPicture(Me)
			WriteOut(PutPictureCommand)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Density and readability appear only in the model 1 template.
	''' </summary>
	Public Sub SendBarcode(ByVal _x As Integer, ByVal _y As Integer, ByVal _Rotation As Integer, ByVal _Type As eBarcodeTypes, ByVal _Height As Integer, ByVal _Density As Integer, ByVal _Readable As Boolean, ByVal _Text As String)
		Dim BarcodeCommand As String = ""
		Dim _xValue As String = ""
		Dim _yValue As String = ""
		Dim _rotationValue As String = ""
		Dim _heightValue As String = ""
		Dim _typeValue As String = ""
		Dim _readableValue As String = ""

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			_x += Me.Config.X_OFFSET
			If _x < 0 Then _x = 0
			_y += Me.Config.Y_OFFSET
			If _y < 0 Then _y = 0
			' Line breaks in barcode data become spaces; unlike SendText, an empty text stays
			' empty.
			_Text = _Text.Replace(vbLf, " ").Replace(vbCr, " ")

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					BarcodeCommand = TSC_LP542Plus_Barcode
					_xValue = _x.ToString
					_yValue = _y.ToString
					_Rotation = 90 * CInt(_Rotation / 90)
					If _Rotation < 0 Then _Rotation = 0
					If _Rotation > 270 Then _Rotation = 0
					_rotationValue = _Rotation.ToString
					If _Height < 1 Then _Height = 1
					_heightValue = _Height.ToString
					Select Case _Type
						Case eBarcodeTypes.B_3OF9 : _typeValue = "39"
						Case eBarcodeTypes.EAN8 : _typeValue = "EAN8"
						Case eBarcodeTypes.EAN13 : _typeValue = "EAN13"
						Case eBarcodeTypes.EAN14 : _typeValue = "EAN14"
						Case eBarcodeTypes.EAN128 : _typeValue = "EAN128"
						Case eBarcodeTypes.UPCA : _typeValue = "UPCA"
						Case eBarcodeTypes.UPCE : _typeValue = "UPCE"
						Case eBarcodeTypes.CODABAR : _typeValue = "CODA"
						Case eBarcodeTypes.POSTNET : _typeValue = "POST"
						Case eBarcodeTypes.MSI : _typeValue = "MSI"
						Case eBarcodeTypes.PLESSEY : _typeValue = "PLESSEY"
						Case eBarcodeTypes.ITF14 : _typeValue = "ITF14"
						Case eBarcodeTypes.CODE128 : _typeValue = "128"
						Case Else : _typeValue = "39"
					End Select

				Case ePrinterModel.DATAMAX_I_Class
					BarcodeCommand = DATAMAX_I_Class_Barcode
					_xValue = _x.ToString.PadLeft(4, "0"c)
					_Rotation = CInt(_Rotation / 90) + 1
					If _Rotation < 1 Then _Rotation = 1
					If _Rotation > 4 Then _Rotation = 4
					_rotationValue = _Rotation.ToString
					If _Height < 1 Then _Height = 1
					If _Height > 999 Then _Height = 999
					_heightValue = _Height.ToString.PadLeft(3, "0"c)
					' Mirrors y against 80 and subtracts the bar height: y 10, height 50 gives 20,
					' written 0020, with the height written 050.
					_y = ((80 - _y) - _Height)
					_yValue = _y.ToString.PadLeft(4, "0"c)
					' Only B_3OF9 gets its own code; every other type falls to the same code as
					' EAN128.
					Select Case _Type
						Case eBarcodeTypes.B_3OF9 : _typeValue = "A"
						Case eBarcodeTypes.EAN128 : _typeValue = "e"
						Case Else : _typeValue = "e"
					End Select

				Case ePrinterModel.ITALORA_witty280
					BarcodeCommand = ITALORA_witty280_Barcode
					_xValue = _x.ToString
					_yValue = _y.ToString
					_Rotation = CInt(_Rotation / 90) + 1
					If _Rotation < 1 Then _Rotation = 1
					If _Rotation > 4 Then _Rotation = 4
					If _Rotation = 4 Then _Rotation = 0
					_rotationValue = _Rotation.ToString
					If _Height < 1 Then _Height = 1
					_heightValue = _Height.ToString
					Select Case _Type
						Case eBarcodeTypes.B_3OF9 : _typeValue = "6"
						Case eBarcodeTypes.EAN128 : _typeValue = "15"
						Case Else : _typeValue = "15"
					End Select

				Case Else
					Exit Sub
			End Select

			BarcodeCommand = BarcodeCommand.Replace("*|x|*", _xValue)
			BarcodeCommand = BarcodeCommand.Replace("*|y|*", _yValue)
			BarcodeCommand = BarcodeCommand.Replace("*|rotation|*", _rotationValue)
			BarcodeCommand = BarcodeCommand.Replace("*|type|*", _typeValue)
			BarcodeCommand = BarcodeCommand.Replace("*|height|*", _heightValue)
			BarcodeCommand = BarcodeCommand.Replace("*|density|*", _Density)
			' Model 1 gets the density and twice the density: 2 gives 2 and 4.
			BarcodeCommand = BarcodeCommand.Replace("*|density_tot|*", _Density * 2)
			BarcodeCommand = BarcodeCommand.Replace("*|readable|*", IIf(_Readable, "1", "0"))
			BarcodeCommand = BarcodeCommand.Replace("*|content|*", _Text)

			RaiseEvent OnSendingBarcode(Me)
			WriteOut(BarcodeCommand)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Appends a line command of the given width and thickness after the shared offset and clamp
	''' steps.
	''' </summary>
	Public Sub SendLine(ByVal _x As Integer, ByVal _y As Integer, ByVal _Width As Integer, ByVal _Thickness As Integer)
		Dim LineCommand As String = ""
		Dim _xValue As String = ""
		Dim _yValue As String = ""
		Dim _widthValue As String = ""
		Dim _thicknessValue As String = ""

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			_x += Me.Config.X_OFFSET
			If _x < 0 Then _x = 0
			_y += Me.Config.Y_OFFSET
			If _y < 0 Then _y = 0

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					LineCommand = TSC_LP542Plus_Line
					_xValue = _x.ToString
					_yValue = _y.ToString
					If _Width < 1 Then _Width = 1
					_widthValue = _Width.ToString
					If _Thickness < 1 Then _Thickness = 1
					_thicknessValue = _Thickness.ToString
				Case ePrinterModel.DATAMAX_I_Class
					LineCommand = DATAMAX_I_Class_Line
					If _Thickness < 1 Then _Thickness = 1
					_thicknessValue = _Thickness.ToString.PadLeft(4, "0"c)
					_xValue = (_x + DATAMAX_I_OFFSET_X_LINES).ToString.PadLeft(4, "0"c)
					' Mirrors y against 80 and subtracts the thickness: y 10, thickness 2 gives
					' 68, while x gains the model 2 offset of 15.
					_y = ((80 - _y) - _Thickness)
					_yValue = _y.ToString.PadLeft(4, "0"c)
					If _Width < 1 Then _Width = 1
					_widthValue = _Width.ToString.PadLeft(4, "0"c)
				Case ePrinterModel.ITALORA_witty280
					LineCommand = ITALORA_witty280_Line
					_xValue = _x.ToString
					_yValue = _y.ToString
					If _Width < 1 Then _Width = 1
					_widthValue = _Width.ToString
					If _Thickness < 1 Then _Thickness = 1
					' Model 3 keeps thickness within 1 to 99.
					If _Thickness > 99 Then _Thickness = 99
					_thicknessValue = _Thickness.ToString
				Case Else
					Exit Sub
			End Select

			LineCommand = LineCommand.Replace("*|x|*", _xValue)
			LineCommand = LineCommand.Replace("*|y|*", _yValue)
			LineCommand = LineCommand.Replace("*|width|*", _widthValue)
			LineCommand = LineCommand.Replace("*|thickness|*", _thicknessValue)

			RaiseEvent OnSendingLine(Me)
			WriteOut(LineCommand)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Appends a box command; model 1 gets corner coordinates, the other models width and height.
	''' </summary>
	Public Sub SendBox(ByVal _x As Integer, ByVal _y As Integer, _
	ByVal _Width As Integer, ByVal _Height As Integer, ByVal _LinesThickness As Integer)
		Dim BoxCommand As String = ""
		Dim _xValue As String = ""
		Dim _yValue As String = ""
		Dim _endxValue As String = ""
		Dim _endyValue As String = ""
		Dim _widthValue As String = ""
		Dim _heightValue As String = ""
		Dim _thicknessValue As String = ""

		Try
			If Me.Config.Model = ePrinterModel.None Then
				Exit Sub
			End If

			_x += Me.Config.X_OFFSET
			If _x < 0 Then _x = 0
			_y += Me.Config.Y_OFFSET
			If _y < 0 Then _y = 0

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					BoxCommand = TSC_LP542Plus_Box
					_xValue = _x.ToString
					_yValue = _y.ToString
					' Model 1 needs the far corner: x 10, width 100 gives end-x 110; width and
					' height are not clamped in this branch.
					_endxValue = (_x + _Width).ToString
					_endyValue = (_y + _Height).ToString
					If _LinesThickness < 1 Then _LinesThickness = 1
					_thicknessValue = _LinesThickness.ToString
				Case ePrinterModel.DATAMAX_I_Class
					BoxCommand = DATAMAX_I_Class_Box
					_xValue = _x.ToString.PadLeft(4, "0"c)
					' Model 2 mirrors y against 80 without subtracting the box height, unlike
					' lines and barcodes.
					_y = (80 - _y)
					_yValue = _y.ToString.PadLeft(4, "0"c)
					If _Width < 1 Then _Width = 1
					_widthValue = _Width.ToString.PadLeft(4, "0"c)
					If _Height < 1 Then _Height = 1
					_heightValue = _Height.ToString.PadLeft(4, "0"c)
					If _LinesThickness < 1 Then _LinesThickness = 1
					_thicknessValue = _LinesThickness.ToString.PadLeft(4, "0"c)
				Case ePrinterModel.ITALORA_witty280
					BoxCommand = ITALORA_witty280_Box
					_xValue = _x.ToString
					_yValue = _y.ToString
					If _Width < 1 Then _Width = 1
					_widthValue = _Width.ToString
					If _Height < 1 Then _Height = 1
					' Integers are converted to strings on assignment here.
					_heightValue = _Height
					If _LinesThickness < 1 Then _LinesThickness = 1
					_thicknessValue = _LinesThickness
				Case Else
					Exit Sub
			End Select

			BoxCommand = BoxCommand.Replace("*|x|*", _xValue)
			BoxCommand = BoxCommand.Replace("*|y|*", _yValue)
			BoxCommand = BoxCommand.Replace("*|end-x|*", _endxValue)
			BoxCommand = BoxCommand.Replace("*|end-y|*", _endyValue)
			BoxCommand = BoxCommand.Replace("*|width|*", _widthValue)
			BoxCommand = BoxCommand.Replace("*|height|*", _heightValue)
			BoxCommand = BoxCommand.Replace("*|thickness|*", _thicknessValue)

			RaiseEvent OnSendingBox(Me)
			WriteOut(BoxCommand)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	Public Sub SendQRcode(ByVal _x As Integer, ByVal _y As Integer, ByVal _Rotation As Integer, ByVal _CellSize As Integer, ByVal _Text As String)
		Dim QRcodeCommand As String = ""
		Dim _xValue As String = ""
		Dim _yValue As String = ""
		Dim _rotationValue As String = ""
		Dim _cellsizeValue As String = ""

		Try
			' QR codes are produced for model 1 only; the other models return before any output.
			If Me.Config.Model = ePrinterModel.None Or Me.Config.Model = ePrinterModel.ITALORA_witty280 Or Me.Config.Model = ePrinterModel.DATAMAX_I_Class Then
				Exit Sub
			End If

			_x += Me.Config.X_OFFSET
			If _x < 0 Then _x = 0
			_y += Me.Config.Y_OFFSET
			If _y < 0 Then _y = 0
			_Text = _Text.Replace(vbLf, " ").Replace(vbCr, " ")

			Select Case Me.Config.Model
				Case ePrinterModel.TSC_LP542Plus
					QRcodeCommand = TSC_LP542Plus_QRcode
					_xValue = _x.ToString
					_yValue = _y.ToString
					_Rotation = 90 * CInt(_Rotation / 90)
					If _Rotation < 0 Then _Rotation = 0
					If _Rotation > 270 Then _Rotation = 0
					_rotationValue = _Rotation.ToString
					If _CellSize < 1 Then _CellSize = 1
					' Cell size is kept within 1 to 10.
					If _CellSize > 10 Then _CellSize = 10
					_cellsizeValue = _CellSize.ToString
				Case Else
					Exit Sub
			End Select

			QRcodeCommand = QRcodeCommand.Replace("*|x|*", _xValue)
			QRcodeCommand = QRcodeCommand.Replace("*|y|*", _yValue)
			QRcodeCommand = QRcodeCommand.Replace("*|rotation|*", _rotationValue)
			QRcodeCommand = QRcodeCommand.Replace("*|cellsize|*", _cellsizeValue)
			QRcodeCommand = QRcodeCommand.Replace("*|content|*", _Text)

			RaiseEvent OnSendingQRcode(Me)
			WriteOut(QRcodeCommand)

		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Lists the selectable models; Code equals the ePrinterModel value and Name is the display
	''' text.
	''' </summary>
	Public Function GetModels() As DataTable
		Dim dtTypes As New DataTable
		Dim drow As DataRow

		dtTypes.Columns.Add("Code")
		dtTypes.Columns.Add("Name")

		drow = dtTypes.NewRow
		drow("Code") = 0
		drow("Name") = "None"
		dtTypes.Rows.Add(drow)
		drow = dtTypes.NewRow
		drow("Code") = 1
		drow("Name") = "TSC LP542Plus"
		dtTypes.Rows.Add(drow)
		drow = dtTypes.NewRow
		drow("Code") = 2
		drow("Name") = "DATAMAX I Class"
		dtTypes.Rows.Add(drow)
		drow = dtTypes.NewRow
		drow("Code") = 3
		drow("Name") = "ITALORA witty280"
		dtTypes.Rows.Add(drow)

		Return dtTypes
	End Function

	Public Function GetCurrentModelName() As String
		Dim Name As String = ""
		Dim DT As DataTable = GetModels()
		For Each Dr As DataRow In DT.Rows
			' Compares each row's code with the current model and returns the matching name, or an
			' empty string if none matches.
			If Dr("Code") = Config.Model Then Return Dr("Name")
		Next
		Return ""
	End Function

	''' <summary>
	''' Converts millimetres to printer points with a per-model factor, the products turned into
	''' integers for Size: 10 mm gives 79 by 80 for model 1, 100 by 100 for model 2 and 75 by 75 for
	''' model 3; model 0 returns the input.
	''' </summary>
	Public Function GetPointsSize(ByVal SizeMM As Size) As Size
		Select Case Config.Model
			Case ePrinterModel.TSC_LP542Plus
				Return New Size(SizeMM.Width * 7.9, SizeMM.Height * 8)
			Case ePrinterModel.DATAMAX_I_Class
				Return New Size(SizeMM.Width * 10, SizeMM.Height * 10)
			Case ePrinterModel.ITALORA_witty280
				Return New Size(SizeMM.Width * 7.5, SizeMM.Height * 7.5)
			Case Else
				Return SizeMM
		End Select
	End Function

	''' <summary>
	''' Returns the picture bytes in the form the model takes and, for model 2, records its name and
	''' size; other models get Nothing.
	''' </summary>
	Private Function GetBitmapStream(ByVal FileName As String) As Byte()
		If Not File.Exists(FileName) Then Throw New Exception("File '" & FileName & "' does not exist.")
		Try
			Select Case Me.Config.Model
				Case ePrinterModel.ITALORA_witty280
					Return GetItaloraBitmapStream(FileName)

				Case (ePrinterModel.DATAMAX_I_Class)
					Dim DMPicture As New stDatamaxPicture
					DMPicture.FileName = FileName
					' The registry keeps only the name after the last backslash, which is what
					' SendPutPicture compares against.
					If DMPicture.FileName.Contains("\") Then DMPicture.FileName = DMPicture.FileName.Substring(DMPicture.FileName.LastIndexOf("\") + 1)
					' A file that cannot be opened as a bitmap is still registered, with zero
					' size, and the upload goes on.
					Try
						Dim _OutBMP As Bitmap = New Bitmap(FileName)
						DMPicture.Width = _OutBMP.Width
						DMPicture.Height = _OutBMP.Height
						_OutBMP.Dispose()
						_OutBMP = Nothing
					Catch ex As Exception
					End Try
					DatamaxPictures.Add(DMPicture)

				Case (ePrinterModel.TSC_LP542Plus)
					' Non-PCX sources are reduced to black and white, saved as a lowercase BMP
					' under the PrinterInterface folder and handed to convert.exe; the code then
					' reads the matching .pcx path.
					If Not (FileName.ToUpper.EndsWith(".PCX")) Then
						If Not Directory.Exists(Common.AppPath() & "PrinterInterface") Then Directory.CreateDirectory(Common.AppPath() & "PrinterInterface")
						Dim OldBMP As Bitmap = Image.FromFile(FileName)
						Dim NewBMP As New Bitmap(OldBMP.Width, OldBMP.Height)
						For i As Integer = 0 To OldBMP.Width - 1
							For j As Integer = 0 To OldBMP.Height - 1
								Dim _Color As Color = OldBMP.GetPixel(i, j)
								Dim _Average As Integer = (CInt(_Color.R) + CInt(_Color.B) + CInt(_Color.G)) / 3
								' Opaque pixels whose channel average is below 200 become black,
								' all others white: (150,150,150) opaque is black, while
								' (250,250,250) or any partly transparent pixel is white.
								If _Average < 200 And _Color.A = 255 Then
									NewBMP.SetPixel(i, j, Color.Black)
								Else
									NewBMP.SetPixel(i, j, Color.White)
								End If
							Next
						Next
						Dim FileNamePicture As String = Common.AppPath() & "PrinterInterface\" & (IO.Path.GetFileNameWithoutExtension(FileName).ToLower & ".bmp")
						If File.Exists(FileNamePicture) Then File.Delete(FileNamePicture)
						NewBMP.Save(FileNamePicture, ImageFormat.Bmp)
						NewBMP.Dispose()
						OldBMP.Dispose()
						Dim FileNamePicturePCX As String = FileNamePicture.Replace(".bmp", ".pcx")
						If File.Exists(FileNamePicturePCX) Then File.Delete(FileNamePicturePCX)
						Dim ConverterFileName As String = Common.AppPath() & "PrinterInterface\convert.exe"
						' The converter is written from the embedded resource only when its file
						' is missing, then run on the BMP with a wait of at most 20 seconds.
						If Not File.Exists(ConverterFileName) Then File.WriteAllBytes(ConverterFileName, My.Resources.convert)
						Dim P As Process = Process.Start(ConverterFileName, """" & FileNamePicture & """")
						P.WaitForExit(20000)
						FileName = FileNamePicturePCX
					End If

				Case Else
					' Model 0 and unknown models get Nothing; SendUploadPicture exits for them
					' before calling this.
					Return Nothing
			End Select

			'Load Bitmap Stream
			Dim fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
			' The upper bound fs.Length leaves one extra zero element, which the check below
			' removes, so the result has the file's length.
			Dim BMPdata(fs.Length) As Byte
			fs.Read(BMPdata, 0, fs.Length)
			fs.Close()
			If BMPdata(BMPdata.Length - 1) = 0 Then ReDim Preserve BMPdata(BMPdata.Length - 2)
			Return BMPdata

		Catch ex As Exception
			Throw ex
		End Try
		Return Nothing
	End Function

	''' <summary>
	''' Turns each character into one byte from its code; a character above 255 makes Convert.ToByte
	''' throw, and empty input throws before that.
	''' </summary>
	Private Function ConvertToByte(ByVal _Command As String) As Byte()
		If _Command.Length < 1 Then Throw New Exception("String to convert is empty.")
		Dim Result() As Byte
		' One element more than the text, always zero, so the check below trims the array back to
		' the text length.
		ReDim Result(_Command.Length)
		For l As Long = 0 To _Command.Length - 1
			Result(l) = Convert.ToByte(_Command(l))
		Next
		If Result(Result.Length - 1) = 0 Then ReDim Preserve Result(Result.Length - 2)
		Return Result
	End Function

	''' <summary>
	''' Renders the bitmap as text rows of hexadecimal digits, one digit per four pixels, for the
	''' model 3 upload template.
	''' </summary>
	Private Function GetItaloraBitmapStream(ByVal FileName As String) As Byte()
		Dim _BitmapP As Bitmap
		Dim _Width, x, y As Integer
		Dim Color780Integer As Color
		Dim Sum780integer As Integer
		Dim BMPstring As String
		Dim BMPbyte As Byte()
		Dim Bin16Value As String
		Dim i As Integer
		Dim HexBit1 As String

		Try
			_BitmapP = New Bitmap(FileName)
			BMPstring = ""
			_Width = _BitmapP.Width
			' Width rounded up to a multiple of 4: 10 becomes 12; the padding pixels stay 0, the
			' white value.
			_Width = _Width + IIf(_Width Mod 4 > 0, 4 - _Width Mod 4, 0)
			Dim PictureArray As Array = Array.CreateInstance(GetType(Byte), _Width, _BitmapP.Height)

			'Crée un tableau de Boolean pour l'image
			For y = 0 To _BitmapP.Height - 1
				For x = 0 To _BitmapP.Width - 1
					Color780Integer = _BitmapP.GetPixel(x, y)
					Sum780integer = CInt(Color780Integer.R) + CInt(Color780Integer.G) + CInt(Color780Integer.B)
					' Pixels whose R+G+B exceeds 383 are white (0), all others black (1).
					If Sum780integer > 383 Then
						PictureArray(x, y) = 0
					Else
						PictureArray(x, y) = 1
					End If
				Next
			Next

			'Transforme Boolean en String
			Dim TableauHexadecBin16Value() As String = _
			{"0000", "0001", "0010", "0011", "0100", "0101", "0110", "0111", "1000", "1001", "1010", "1011", "1100", "1101", "1110", "1111"}

			For y = 0 To _BitmapP.Height - 1
				' Each row starts with this prefix and ends with CRLF.
				BMPstring = (BMPstring & "?37&;")
				For x = 0 To CInt(_Width / 4) - 1
					Bin16Value = ""
					Bin16Value &= PictureArray(x * 4, y).ToString
					Bin16Value &= PictureArray((x * 4) + 1, y).ToString
					Bin16Value &= PictureArray((x * 4) + 2, y).ToString
					Bin16Value &= PictureArray((x * 4) + 3, y).ToString
					' Looks up the four-bit pattern in the table; its index written in hexadecimal
					' is the digit: pixels 1,0,1,1 give 1011, index 11, digit B.
					For i = 0 To TableauHexadecBin16Value.Length - 1
						If TableauHexadecBin16Value(i) = Bin16Value Then
							HexBit1 = i.ToString
							Select Case HexBit1
								Case "10"
									HexBit1 = "A"
								Case "11"
									HexBit1 = "B"
								Case "12"
									HexBit1 = "C"
								Case "13"
									HexBit1 = "D"
								Case "14"
									HexBit1 = "E"
								Case "15"
									HexBit1 = "F"
							End Select
							BMPstring &= HexBit1
						End If
					Next
				Next
				BMPstring &= vbCrLf
			Next

			' Same extra-element and trim pattern as ConvertToByte; the text here holds only ASCII
			' characters.
			ReDim BMPbyte(BMPstring.Length)
			For l As Long = 0 To BMPstring.Length - 1
				BMPbyte(l) = Convert.ToByte(BMPstring(l))
			Next
			If BMPbyte(BMPbyte.Length - 1) = 0 Then ReDim Preserve BMPbyte(BMPbyte.Length - 2)

			Return BMPbyte

		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Sets all 1001 slots to empty strings; the slot searches rely on no slot being Nothing.
	''' </summary>
	Private Sub InitializeItaloraPicturesArray()
		For i As Integer = 0 To ItaloraPictures.Length - 1
			ItaloraPictures(i) = ""
		Next
	End Sub

	''' <summary>
	''' Empties the buffer; the picture registries are kept.
	''' </summary>
	Public Sub ClearOutput()
		ReDim _Output(-1)
	End Sub

	''' <summary>
	''' Appends bytes by reallocating Output to the combined length and copying them after the old
	''' end; empty input leaves it unchanged.
	''' </summary>
	Private Sub WriteOut(ByVal bToWrite() As Byte)
		If bToWrite.Length = 0 Then Exit Sub
		Dim PreviousOutputArrayLength As Integer = _Output.Length
		ReDim Preserve _Output(_Output.Length + bToWrite.Length - 1)
		For i As Integer = 0 To bToWrite.Length - 1
			_Output(i + PreviousOutputArrayLength) = bToWrite(i)
		Next
	End Sub

	Private Sub WriteOut(ByVal sToWrite As String)
		If sToWrite.ToString.Length < 1 Then Exit Sub
		Dim out() As Byte
		' Text commands are encoded with code page 1252, one byte per character, the same code
		' page the model 1 header declares.
		Dim ascEncoding As Encoding = Encoding.GetEncoding(1252)
		out = ascEncoding.GetBytes(sToWrite)
		WriteOut(out)
	End Sub

End Class
