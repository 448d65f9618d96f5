' Keeps the program's shared state in public module fields that any code in the project reads and
' writes by bare name. Among these are the model name lists and unit ratings that modeldata loads
' from the model XML file. It also provides helpers to release a COM object and clear the caller's
' variable, to read the user's decimal and thousands separators from the Windows locale, and to
' quote a string as an XPath literal. Each field has one copy for the whole program, so a value
' set by one routine is seen by every other until it is overwritten.
Imports System.IO


''' <summary>
''' As a Module, its members are shared and reachable unqualified from every file, which is how
''' modeldata reads basemodel_xmlfile and fills the lists and ratings below.
''' </summary>
Public Module common_parameter
    ''' <summary>
    ''' Windows locale codes for the decimal and thousands separators, passed by the two functions
    ''' below.
    ''' </summary>
    Private Const LOCALE_SDECIMAL As Long = 14
    Private Const LOCALE_STHOUSAND As Long = 15


    Public arrayList_country As New ArrayList
    Public arrayList_city As New ArrayList
    ''' <summary>
    ''' Cleared and refilled by modeldata.outmodellistserach with the trimmed OutDoorName of each
    ''' Model element, in file order, keeping repeats.
    ''' </summary>
    Public arrayList_outdoor As New ArrayList
    ''' <summary>
    ''' Cleared and refilled by modeldata.inmodellistserach with the trimmed indoor names paired
    ''' with one outdoor name.
    ''' </summary>
    Public arrayList_indoor As New ArrayList

    Public startmonth_c As Integer
    Public startday_c As Integer
    Public endmonth_c As Integer
    Public endday_c As Integer
        
    Public startmonth_c1 As Integer
    Public startday_c1 As Integer
    Public endmonth_c1 As Integer
    Public endday_c1 As Integer
    Public start_hour_c1 As Integer
    Public end_hour_c1 As Integer
    Public start_hour_c2 As Integer
    Public end_hour_c2 As Integer
    Public start_hour_c3 As Integer
    Public end_hour_c3 As Integer

     Public startmonth_h As Integer
    Public startday_h As Integer
    Public endmonth_h As Integer
    Public endday_h As Integer
    
    Public startmonth_h1 As Integer
    Public startday_h1 As Integer
    Public endmonth_h1 As Integer
    Public endday_h1 As Integer
    Public start_hour_h1 As Integer
    Public end_hour_h1 As Integer
    Public start_hour_h2 As Integer
    Public end_hour_h2 As Integer
    Public start_hour_h3 As Integer
    Public end_hour_h3 As Integer

    Public monflag As Boolean
    Public tuflag As Boolean
    Public wedflag As Boolean
    Public thuflag As Boolean
    Public friflag As Boolean
    Public sarflag As Boolean
    Public sunflag As Boolean

    Public previouscitysheet As String
    Public selectedcity As String
    Public selectedcountry As String
    Public temparray_c() As Integer
    Public temparray_h() As Integer
    Public temparray_ch() As Integer
    Public maxtemp_c As Integer
    Public mintemp_c As Integer
    Public maxtemp_h As Integer
    Public mintemp_h As Integer
    Public Tac As Integer
    Public Tah As Integer
    Public heatdrivingdays As Integer
    Public cooldrivingdays As Integer
    Public Blr As Single
    Public heatload As Single

    ''' <summary>
    ''' These ten ratings, comptype and multi are reset and then loaded together by
    ''' modeldata.basemodelparameter for one outdoor/indoor pair, so a 0 or empty value afterwards
    ''' means the file did not supply it.
    ''' </summary>
    Public coolratedability As Single ' coefficient in conditioner
    Public coolratedpower As Single
    Public coolhalfability As Single
    Public coolhalfpower As Single
    Public heatratedability As Single
    Public heatratedpower As Single
    Public heathalfability As Single
    Public heathalfpower As Single
    Public heatlowratedability As Single
    Public heatlowratedpower As Single
    Public comptype As Integer
    Public multi As String
    Public multitype As Boolean ' A: true B: false
    Public abilitytype_a As Boolean ' A: true B:false
    Public abilitytype_b As Boolean

    Public exported_xls_file As String
    Public previous_exported_xls_file As String
    Public filename_xml_for_RW As String
    Public nameofcountry_xmlfile As String
    Public capitalofcountrytemp_xmlfile As String
    ''' <summary>
    ''' Path opened by each modeldata function; Nothing or an empty string makes them skip reading,
    ''' because Like Nothing matches both.
    ''' </summary>
    Public basemodel_xmlfile As String
    Public filename_xls_for_import As String
    Public defaultexcelFilename_model As String
    Public defaultexcelFilename_param As String
    Public defaultexcelFilename_pjcomparison As String
    Public saveexcelFilename As String
    Public projectdataFilename As String
    Public sameexlfileflag As Boolean
    Public form5openflag As Boolean
    Public totalCSTE As Single
    Public totalCLoad As Single
    Public totalHSTE As Single
    Public totalHeater As Single
    Public totalAircon As Single
    Public totalHLoad As Single
    Public maxsuffixno As Integer
    Public executecount As Integer
    Public extable3(,) As Object
    Public extable4(,) As Object
    Public extable5(,) As Object
    Public currentdir As String
    Public buildingtype As String
    Public pjname As String
    Public agreementFile As String
    Public projecthistoryfile As String
    Public agreementdisplayflag As Boolean
    Public agreementflag As Boolean
    Public editpjflag As Boolean
    Public pjlistupdateflag As Boolean
    Public pjlistcancelflag As Boolean
    Public calculationmode As String
    Public createdate As String
    Public editdate As String
    Public customername As String
    Public installdate As String
    Public commissioningdate As String
    Public personincharge As String
    Public caldescription As String
    Public remark As String
    Public tempunitceliusflag As Boolean
    Public excelovermemryflag As Boolean
    Public scheduletable_cool(,) As Boolean
    Public scheduletable_heat(,) As Boolean
    Public temparray_cmonth(,) As Integer
    Public temparray_hmonth(,) As Integer
    Public form2xsize As Integer
    Public form2ysize As Integer
    Public electricfee As Single
    Public co2kg As Single
    Public currency As String
    Public setload As String
    Public startcool As String ' -20110614為了解決bug 設定欄位 原為Single
    Public startheat As String ' 原為Single
    Public tloadflat As String
    Public tcapabilityflat As String
    Public Tfl As Integer
    Public Tfca As Integer
    Public Tflxml As Integer
    Public Tfcaxml As Integer ' -20110614為了解決bug 設定欄位 原為Single
    
    Public Rtio As Single ' -20110622
    Public selectedrow As Integer
    
    ' -20101102
    Public w0 As Integer
    Public w1 As Integer
    Public w2 As Integer
    Public w3 As Integer
    Public w4 As Integer
    Public w5 As Integer
    Public w6 As Integer
    Public w7 As Integer
    Public w8 As Integer
    Public w9 As Integer
    Public w10 As Integer
    ''' <summary>
    ''' Indexes run 0 to 11 and 0 to 6, so 12 by 7 values; monthtotal adds a third index of 0 to 8.
    ''' </summary>
    Public monthdata(11, 6) As Single
    Public monthtotal(11, 6, 8) As Single

    Public pj_basicparameterlist As New ArrayList ' -20101108 Serialize the basic parasetting

    Public initialcost(2) As Single

    ''' <summary>
    ''' Each stream is created once, when the module is first used, and that same instance is shared
    ''' by every caller.
    ''' </summary>
    Public stream1 As New MemoryStream ' PJ Cost
    Public stream2 As New MemoryStream
    Public stream3 As New MemoryStream

    Public stream4 As New MemoryStream
    Public stream5 As New MemoryStream

    Public streamc3 As New MemoryStream
    Public streamc4 As New MemoryStream

    Public pj_yearcost As New ArrayList ' -20101220
    Public pj_monthlycost As New ArrayList

    Public Structure Dataarray
        Dim m As Integer
        Dim d As Integer
        Dim h As Integer
        Dim t As Single
    End Structure
    ''' <summary>
    ''' Indexes run 0 to 9000 and 0 to 3, giving 9001 rows of four Object cells.
    ''' </summary>
    Public datareadarray(9000, 3) As Object

    Public arrayList_pjlist As New ArrayList
    Public arrayList_pjlist_onenode As New ArrayList

    ''' <summary>
    ''' The caller's variable is always set to Nothing, because objCom is ByRef and is cleared in
    ''' Finally. For a non-COM object, that is all that happens. With force, the wrapper's count
    ''' drops straight to zero; without it, one reference is released. A release exception is not
    ''' caught, but the variable is cleared before it propagates.
    ''' </summary>
    Public Sub MRComObject(Of T As Class)(ByRef objCom As T, Optional ByVal force As Boolean = False)

        If objCom Is Nothing Then Exit Sub


        Try

            ' 下記判定で、ComObjectか、を確認して良いのかどうなのだろうか。
            If System.Runtime.InteropServices.Marshal.IsComObject(objCom) Then

                ' Note 強制破棄の場合、参照カウンタがどのような状態であろうが
                ' 0になる迄デクリメントする。
                If force Then
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(objCom)

                Else

                    ' Drops one reference; the object stays alive while the wrapper's count is
                    ' above zero.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(objCom)

                End If
            End If

        Finally
            'Note null設定。
            objCom = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Returns the user's decimal separator, or the text "error" when the locale lookup reports a
    ''' length of zero.
    ''' </summary>
    Public Function GetSDecimal() As String
        Const LpBufCount As Integer = 100


        Dim length As Integer
        Dim lpBufAddress As String = New String(vbNullChar, LpBufCount)
        Dim lcid As Integer


        lcid = GetUserDefaultLCID()

        length = GetLocaleInfo(lcid, LOCALE_SDECIMAL, lpBufAddress, LpBufCount)

        If Not (length = 0) Then
            ' The buffer starts as 100 null characters, so the value ends at the first null: a
            ' buffer holding "," then nulls gives InStr 2 and Left(…, 1) = ",".
            GetSDecimal = Left(lpBufAddress, InStr(lpBufAddress, vbNullChar) - 1)

        Else
            GetSDecimal = "error"
        End If
    End Function
    ''' <summary>
    ''' Same steps as GetSDecimal with the thousands code, returning the user's group separator or
    ''' "error".
    ''' </summary>
    Public Function GetStousand() As String
        Const LpBufCount As Integer = 100


        Dim length As Integer
        Dim lpBufAddress As String = New String(vbNullChar, LpBufCount)
        Dim lcid As Integer


        lcid = GetUserDefaultLCID()

        length = GetLocaleInfo(lcid, LOCALE_STHOUSAND, lpBufAddress, LpBufCount)

        If Not (length = 0) Then
            GetStousand = Left(lpBufAddress, InStr(lpBufAddress, vbNullChar) - 1)

        Else
            GetStousand = "error"
        End If

    End Function
    ''' <summary>
    ''' A name as an XPath string literal: in the quotes that it does not hold, or joined with
    ''' concat() when it holds both, so that a name with an apostrophe selects its own node.
    ''' </summary>
    Public Function xpathliteral(ByVal value As String) As String
        ' A value without an apostrophe goes in single quotes: ab"c gives 'ab"c'.
        If InStr(value, "'") = 0 Then Return "'" & value & "'"
        ' A value with an apostrophe but no double quote goes in double quotes: O'Hara gives
        ' "O'Hara".
        If InStr(value, Chr(34)) = 0 Then Return Chr(34) & value & Chr(34)
        ' Each apostrophe closes the current single-quoted piece and is added as "'": a'b"c gives
        ' concat('a', "'", 'b"c').
        Return "concat('" & Replace(value, "'", "', " & Chr(34) & "'" & Chr(34) & ", '") & "')"
    End Function

End Module
