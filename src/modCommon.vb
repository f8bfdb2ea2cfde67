''' <summary>
''' Shared definitions for the data linker: INI names, structures for serial port settings and the
''' depth table, raw and parsed measurement record structures, and the global variables that hold
''' them. Conversion functions map rebar diameter codes and mode symbols to and from integer
''' indexes. DepthCal turns two AD readings into a depth. It finds the gDepthData row matching a
''' mode and diameter and evaluates a cubic in the base-10 logarithm of one of the readings. It
''' reads gDepthData and M1S1toS2 directly, so both must be loaded before any call.
''' </summary>
Module modCommon

	Public Const INI_FILE = "鉄測DataLinker.ini"		'INIファイル
	Public Const INI_FILE_DAIKOUMOKU_COM As String = "COMPortSetting"
	Public Const INI_FILE_DAIKOUMOKU_COMMON As String = "Common"
	Public Const INI_FILE_DAIKOUMOKU_DEPTHTABLE As String = "DepthTable"

	''' <summary>
	''' Amount in depth units that DepthCal subtracts when its Extension argument is nonzero; a
	''' truncated depth of 42 becomes 39.
	''' </summary>
	Public Const ExtensionValue = 3

	Structure sCOMPortSetting
		Dim COMPort As Integer
		Dim BaudRate As Integer
		Dim ParityBit As String
		Dim DataBit As Integer
		Dim StopBit As Integer
		Dim Handshake As String
		Dim TimeOut As Integer
	End Structure

	Structure sDepthData
		Dim Mode As Integer									'モード
		Dim Diameter As String							'鉄筋径
		Dim a1 As Double										'AD1-S1定数(A)
		Dim b1 As Double										'AD1-S1定数(B)
		Dim c1 As Double										'AD1-S1定数(C)
		Dim d1 As Double										'AD1-S1定数(D)
		Dim a2 As Double										'AD2-S2定数(A)
		Dim b2 As Double										'AD2-S2定数(B)
		Dim c2 As Double										'AD2-S2定数(C)
		Dim d2 As Double										'AD2-S2定数(D)
	End Structure
	''' <summary>
	''' 深度データ構造体
	''' </summary>
	Public gDepthData() As sDepthData
	Public gDepthDataCnt As Long
	''' <summary>
	''' Threshold on the first AD reading in DepthCal: readings strictly above it use the a1 to d1
	''' coefficients, and all others fall through to the a2 to d2 set.
	''' </summary>
	Public M1S1toS2 As Long

	''' <summary>
	''' Maps indexes 0 to 13 to diameter codes in ascending order, so 3 gives "D13"; any other
	''' index, negatives included, gives an empty string.
	''' </summary>
	Public Function fsExpectationReinforcedConcreteDiameter(ByVal pExpectationReinforcedConcreteDiameter As Integer) As String

		Select Case pExpectationReinforcedConcreteDiameter
			Case 0
				fsExpectationReinforcedConcreteDiameter = "D06"
			Case 1
				fsExpectationReinforcedConcreteDiameter = "D08"
			Case 2
				fsExpectationReinforcedConcreteDiameter = "D10"
			Case 3
				fsExpectationReinforcedConcreteDiameter = "D13"
			Case 4
				fsExpectationReinforcedConcreteDiameter = "D16"
			Case 5
				fsExpectationReinforcedConcreteDiameter = "D19"
			Case 6
				fsExpectationReinforcedConcreteDiameter = "D22"
			Case 7
				fsExpectationReinforcedConcreteDiameter = "D25"
			Case 8
				fsExpectationReinforcedConcreteDiameter = "D29"
			Case 9
				fsExpectationReinforcedConcreteDiameter = "D32"
			Case 10
				fsExpectationReinforcedConcreteDiameter = "D35"
			Case 11
				fsExpectationReinforcedConcreteDiameter = "D38"
			Case 12
				fsExpectationReinforcedConcreteDiameter = "D41"
			Case 13
				fsExpectationReinforcedConcreteDiameter = "D51"
			Case Else
				fsExpectationReinforcedConcreteDiameter = ""
		End Select
	End Function

	''' <summary>
	''' Inverse of fsExpectationReinforcedConcreteDiameter for the fourteen known codes. Anything
	''' else, including an empty string, gives 15, which the forward function turns back into an
	''' empty string.
	''' </summary>
	Public Function fiExpectationReinforcedConcreteDiameter(ByVal pExpectationReinforcedConcreteDiameter As String) As Integer

		Select Case pExpectationReinforcedConcreteDiameter
			Case "D06"
				fiExpectationReinforcedConcreteDiameter = 0
			Case "D08"
				fiExpectationReinforcedConcreteDiameter = 1
			Case "D10"
				fiExpectationReinforcedConcreteDiameter = 2
			Case "D13"
				fiExpectationReinforcedConcreteDiameter = 3
			Case "D16"
				fiExpectationReinforcedConcreteDiameter = 4
			Case "D19"
				fiExpectationReinforcedConcreteDiameter = 5
			Case "D22"
				fiExpectationReinforcedConcreteDiameter = 6
			Case "D25"
				fiExpectationReinforcedConcreteDiameter = 7
			Case "D29"
				fiExpectationReinforcedConcreteDiameter = 8
			Case "D32"
				fiExpectationReinforcedConcreteDiameter = 9
			Case "D35"
				fiExpectationReinforcedConcreteDiameter = 10
			Case "D38"
				fiExpectationReinforcedConcreteDiameter = 11
			Case "D41"
				fiExpectationReinforcedConcreteDiameter = 12
			Case "D51"
				fiExpectationReinforcedConcreteDiameter = 13
			Case Else
				fiExpectationReinforcedConcreteDiameter = 15
		End Select
	End Function

	''' <summary>
	''' Turns a mode index into its display symbol: 1 and 2 give the two depth modes, 3 gives "-",
	''' and anything else gives an empty string.
	''' </summary>
	Function fIndextoMode(ByVal pIndex As Integer) As String
		Select Case pIndex
			Case 1
				fIndextoMode = "浅"
			Case 2
				fIndextoMode = "深"
			Case 3
				fIndextoMode = "-"
			Case Else
				fIndextoMode = ""
		End Select
	End Function

	''' <summary>
	''' Only the two depth-mode symbols map back to 1 and 2; "-", an empty string and any other text
	''' give 99, so this does not fully reverse fIndextoMode.
	''' </summary>
	Function fModetoIndex(ByVal pMode As String) As Integer
		Select Case pMode
			Case "浅"
				fModetoIndex = 1
			Case "深"
				fModetoIndex = 2
			Case Else
				fModetoIndex = 99
		End Select
	End Function

	''' <summary>
	''' Any failure, such as a missing or locked file, is caught and discarded, so callers get no
	''' signal that the file may still exist.
	''' </summary>
	Public Sub FileDelete(ByVal pFile As String)
		Try
			My.Computer.FileSystem.DeleteFile(pFile)
		Catch ex As Exception
			'エラー時の処理
			Err.Clear()
		End Try
	End Sub

	''' <summary>
	''' Mode 3 skips the calculation. Otherwise the first gDepthData row with matching Mode and
	''' Diameter supplies coefficients, and depth = a·L³ + b·L² + c·L + d, where L is the log10 of
	''' the chosen reading. For example, AD1 = 1000 above the threshold gives L = 3 and a depth of
	''' 27a1 + 9b1 + 3c1 + d1.
	''' </summary>
	Public Function DepthCal(ByVal pMode As Integer, ByVal pDiameter As String, ByVal pADData1 As Double, ByVal pADData2 As Double, ByVal Extension As Byte) As Long
		Dim i As Long
		Dim LogValue As Double
		Dim Depth As Double

		' Preset so that mode 3 and any caught exception both return 0.
		DepthCal = 0
		Try
			If pMode <> 3 Then
				' Scans indexes 0 through UBound - 1; an unassigned gDepthData makes UBound throw,
				' and the Catch turns that into a result of 0.
				For i = 0 To UBound(gDepthData, 1) - 1
					With gDepthData(i)
						If .Mode = pMode And .Diameter = pDiameter Then
							If pADData1 > M1S1toS2 Then
								LogValue = Math.Log10(pADData1)
								Depth = .a1 * LogValue ^ 3 + .b1 * LogValue ^ 2 + .c1 * LogValue + .d1
								Exit For
							End If
							' Reached when AD1 is at or below M1S1toS2; a reading of zero or less
							' gives a non-finite logarithm.
							LogValue = Math.Log10(pADData2)
							Depth = .a2 * LogValue ^ 3 + .b2 * LogValue ^ 2 + .c2 * LogValue + .d2
							Exit For
						End If
					End With
				Next

				' Fix truncates toward zero, so 12.9 becomes 12 and -2.7 becomes -2. If no row
				' matched, Depth stays 0 and the result is 0, or -3 with Extension set.
				If Extension = 0 Then
					DepthCal = CLng(Fix(Depth))
				Else
					DepthCal = CLng(Fix(Depth)) - ExtensionValue
				End If
			End If
		Catch ex As Exception
			'エラー時の処理
			Err.Clear()
		End Try
	End Function

	Structure sADData
		dim ADData() As Byte
	End Structure

	Structure sDummy
		dim Dummy() As Byte
	End Structure

	''' <summary>
	''' Raw byte layout of one measurement record: most fields are byte arrays and a few are single
	''' bytes, while sReceptionData holds similarly named items as strings and numbers.
	''' </summary>
	structure sTDLFiles										'データ構造体
		Dim DataDiscernment() As Byte					'データ識別
		Dim Measurer() As Byte								'測定者
		Dim MeasurementPlace() As Byte				'測定場所
		Dim MakeDate() As Byte								'作成日付
		Dim MeasurementDate() As Byte					'測定日付
		Dim MeasurementTime() As Byte					'測定時刻
		Dim SettingAllowancePuttingOnThickness as Byte	'設置許容かぶり厚さ
		Dim DataNo() As Byte									'データNo
		Dim DataCnt() As Byte								'データ数
		Dim MaxValue As Byte								'最大値
		Dim MinValue As Byte								'最小値
		Dim AverageValue As Byte						'平均値
		Dim MaxValue_MinValue As Byte				'最大値-最小値
		Dim StandardDeviation() As Byte					'標準偏差
		Dim DataValue() As Byte								'探査データ
		Dim ADData1() As sADData							'データ1
		Dim ADData2() As sADData							'データ2
		Dim Diameter() As Byte							'計測径
		Dim Mode() As Byte									'モード
		Dim ExtensionMode() As Byte					'拡張モード
		Dim Dummy1() As sDummy								'システム内部処理
		Dim DataActiveFlg() As Byte						'データ有無フラグ
	End Structure
	Public gTDLFiles() As sTDLFiles

	Structure sTDLDiameterFiles
		Dim DataDiscernment() As Byte					'データ識別
		Dim Measurer() As Byte								'測定者
		Dim MeasurementPlace() As Byte				'測定場所
		Dim MakeDate() As Byte			'作成日付
		Dim MeasurementDate() As Byte					'測定日付
		Dim MeasurementTime() As Byte					'測定時刻
		Dim DataNo() As Byte									'データNo
		Dim DataCnt() As Byte								'データ数
		Dim DiameterData() As Byte						'計測結果
		Dim Dummy1() As sDummy								'システム内部処理
	End Structure
	Public gTDLDiameterFiles() As sTDLDiameterFiles

	Structure sData
		Dim DataActiveFlg as Integer						'データ有無フラグ
		Dim DataValue as Integer							'探査データ
		Dim ADData1 as Double								'データ1
		Dim ADData2 as Double								'データ2
		Dim Diameter As Integer				'計測径
		Dim Mode As Integer				'モード
		Dim CoordinatesX as Long							'座標x
		Dim CoordinatesY as Long							'座標y
		Dim ExtensionMode as Byte							'拡張モード
	End Structure

	Structure sDiameterData
		Dim Diameter As Integer							'計測径(X)
		Dim DiameterMM as Double							'計測径(mm)
		Dim DataValue As Integer							'探査データ
	End Structure

	Structure sReceptionData											'受信データ構造体
		Dim MeasurementNo as integer                                    '計測No
		Dim MeasurementNoFlg as boolean									'計測No有無フラグ
		Dim SaveFlg as boolean                                          '保存フラグ
		Dim DataDiscernment as String									'データ識別
		Dim Version as String											'Ver
		Dim Measurer as String											'測定者
		Dim MeasurementPlace as String									'測定場所
		Dim MakeDate as String											'作成日付
		Dim MeasurementDate as String									'測定日付
		Dim MeasurementTime as String									'測定時刻
		Dim SettingAllowancePuttingOnThickness as integer				'設置許容かぶり厚さ
		Dim DataNo as String											'データNo
		Dim DataCnt as integer											'データ数
		Dim DataActiveCnt as integer									'データ有数
		Dim MaxValue as integer											'最大値
		Dim MinValue as integer											'最小値
		Dim AverageValue as integer										'平均値
		Dim MaxValue_MinValue as integer								'最大値-最小値
		Dim StandardDeviation as single									'標準偏差
		Dim Data() as sData												'探査Data
		Dim DiameterData() as sDiameterData								'計測結果
		Dim TDLFileName As String									'TDLｼｽﾃﾑファイル名
	End Structure

	Public gCOMPortSetting As sCOMPortSetting									'シリアルポート設定
	Public gMeasurementInformation As sMeasurementInformation					'測定情報
	Public gReceptionData() As sReceptionData									'受信データ
	Public gMeasurementDataCnt As integer										'計測データ数
	Public gMeasurementDataStartNo As integer									'計測データ開始No
	Public gJpegSaveSetting As sJpegSaveSetting									'JPEG設定構造体変数
	Public gJpegSelectData() As Integer											'選択データ一時保存先
	Public ec As New SerialComm													'シリアルポート

	Structure sMeasurementInformation										'測定情報構造体
		Dim Ver As string														'Ver
		Dim Measurer As string													'測定者
		Dim MeasurementPlace As string											'測定現場
		Dim SettingAllowancePuttingOnThickness as integer						'設置許容かぶり厚さ
	End Structure

	Structure sJpegSaveSetting											'JPEG設定構造体
		Dim CSVSaveOnOffFlg As Integer								'CSVデータ保存有効フラグ
	End Structure

End Module
