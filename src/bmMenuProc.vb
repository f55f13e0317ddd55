''' <summary>
''' Loads two kinds of comma-separated files into the menu tables through goFC and hands a summary
''' back through a ByRef message. ProcPCfile checks a TypeNo,ItemNo,ItemName header, then deletes,
''' adds or updates one MENUITEM record per row. ProcTCfile reads sections that each open with a
''' TABLECSV marker and a column header, and turns every data row into an INSERT, clearing a type's
''' records first in MENUTYPE sections. IsColumnName screens the table and column names and
''' SqlLiteral shapes the values placed into that generated SQL.
''' </summary>
Module bmMenuProc

    ''' <summary>
    ''' Returns True only after the whole file has been read; a wrong header or any runtime error
    ''' returns False. Rows that fail a check are logged and skipped without stopping the run, and
    ''' pvProcMsg receives the count of rows added or updated.
    ''' </summary>
    Function ProcPCfile(ByVal pvPCFile As String, ByRef pvProcMsg As String) As Boolean
        On Error GoTo ErrorHand
        ProcPCfile = False

        Dim cmDS As FitsRS
        Dim chFile As String = pvPCFile

        Dim logMsg As String = _T("處理變價檔:") & chFile
        WriteLog(logMsg)
        ' Encoding.Default depends on the platform and machine settings, so the file's encoding
        ' has to agree with it for names to compare equal with stored ones.
        Dim objReader As New System.IO.StreamReader(chFile, System.Text.Encoding.Default)

        Dim sCType As String = ""
        Dim sItemName As String = ""
        Dim tableString As String = ""
        Dim cmLine As String = ""
        Dim sError As String = ""

        sCType = "MENUITEM"

        '要自行mapping成對應的欄位
        '要注意量販店的檔案格式可能與連鎖串號的不一樣

        logMsg = ""
        cmLine = objReader.ReadLine
        Dim cmArr() As String '改成泛用
        cmArr = Split(cmLine, ",")

        ' headerCols fixes the field count for every data row. Rows are read up to index 12, so
        ' the header needs at least 13 columns, or the first accepted row raises an error that
        ' ends the run through ErrorHand.
        Dim headerCols As Integer = UBound(cmArr) + 1

        ' The first three names are matched exactly and case-sensitively; a header with fewer than
        ' three fields raises an index error that goes to ErrorHand.
        If cmArr(0) <> "TypeNo" Or cmArr(1) <> "ItemNo" Or cmArr(2) <> "ItemName" Then
            logMsg = _T("變價檔第一行欄位名稱錯誤")
            WriteLog(logMsg)
            ' pvProcMsg is left unset here and the function returns False.
            GoTo ExitHere

        End If

        ' One MENUITEM object serves every row, so each row's assignments overwrite the previous
        ' ones and any field a row does not assign keeps its earlier value.
        Dim MI As New MENUITEM
        Dim csvLen As Integer = 0
        Dim readCnt As Integer = 0
        Dim errMsg As String = ""
        sError = ""

        Do Until objReader.EndOfStream = True
            csvLen = csvLen + 1
            ' sError carries the 1-based data-row count into ErrorHand's log text, so a failure
            ' names the row being processed.
            sError = "資料行數:" & csvLen
            cmLine = objReader.ReadLine()
            cmArr = Split(cmLine, ",")

            ' Fields are split on every comma, quoted or not; a row whose field count differs from
            ' the header's is logged and skipped.
            If UBound(cmArr) + 1 <> headerCols Then
                logMsg = _T("變價檔資料格式錯誤, Line:") & csvLen + 1
                WriteLog(logMsg)
                errMsg = errMsg & logMsg & vbNewLine
                Continue Do

            End If

            MI.TypeNo = cmArr(0)


            ' Type numbers of 10000 and above skip the MENUTYPE existence check; lower ones must
            ' already exist in MENUTYPE, or the row is skipped.
            If ValFS(MI.TypeNo) < 10000 Then
                '檢查MENUTYPE是否存在
                vSQL = "Select RNo FROM MENUTYPE "
                vSQL = vSQL & " WHERE TypeNo = " & ValFS(MI.TypeNo)

                cmDS = goFC.Execute(vSQL)
                If cmDS.EOF Then
                    logMsg = _T("變價檔項目類別無法對應, Line:") & csvLen + 1
                    WriteLog(logMsg)
                    errMsg = errMsg & logMsg & vbNewLine

                    Continue Do
                End If
            End If
            MI.ItemNo = cmArr(1)
            MI.ItemName = UnQuot(cmArr(2))
            MI.ItemType = UnQuot(cmArr(3))
            MI.Price1 = cmArr(4)
            MI.Price2 = cmArr(5)
            MI.Price3 = cmArr(6)
            MI.KPtype = UnQuot(cmArr(7))
            MI.OpenCode = UnQuot(cmArr(8))
            MI.ItemCode = UnQuot(cmArr(9))
            MI.Remark = UnQuot(cmArr(10))
            MI.CtrlFlag = UnQuot(cmArr(11))
            MI.AvailTime = UnQuot(cmArr(12))

            ' For item types S1 and SN, records in types above 10000 whose Remark equals this
            ' item's name are deleted before anything else happens to the row, even if it later
            ' turns out to be a deletion or fails.
            If MI.ItemType = "S1" Or MI.ItemType = "SN" Then
                vSQL = "delete from menuitem "
                vSQL = vSQL & " where typeno > 10000 "
                vSQL = vSQL & "   and remark = " & QuotStr(MI.ItemName)

                goFC.Execute(vSQL)

            End If

            ' An ItemNo of 0 in a type below 10000 marks a deletion: every item of that type with
            ' the same name is removed, the action is logged, and readCnt is not increased.
            If ValFS(MI.ItemNo) = 0 And ValFS(MI.TypeNo) < 10000 Then
                vSQL = "Delete FROM MENUITEM "
                vSQL = vSQL & " WHERE TypeNo = " & ValFS(MI.TypeNo)
                vSQL = vSQL & "   AND ItemName = " & QuotStr(MI.ItemName)
                goFC.Execute(vSQL)

                If gvCustApp = "TALNONOR" Then
                    logMsg = _T("刪除項目:") & MI.ItemCode & _T(", 品名:") & MI.ItemName & _T(", 類別代號:") & MI.TypeNo
                    WriteLog(logMsg)

                Else
                    logMsg = _T("刪除項目:") & MI.ItemName & _T(", 類別代號:") & MI.TypeNo
                    WriteLog(logMsg)

                End If
                errMsg = errMsg & logMsg & vbNewLine

                Continue Do '先離開
            End If

            ' The image column is read only when a fourteenth field (index 13) exists.
            If headerCols > 13 Then MI.ImgFile = UnQuot(cmArr(13))

            ' For TALNONOR, an ItemCode identifies the item across all types. When the code
            ' already exists, only the name and the three prices are rewritten, and this applies
            ' to every row carrying that code.
            If gvCustApp = "TALNONOR" And MI.ItemCode <> "" Then

                vSQL = "Select RNo, ItemNo FROM MENUITEM "
                vSQL = vSQL & " WHERE ItemCode = " & QuotStr(MI.ItemCode)

                cmDS = goFC.Execute(vSQL)
                ' No record carries this code yet, so the item is added with the file's TypeNo and
                ' ItemNo exactly as given.
                If cmDS.EOF Then
                    If Not (MI.AddNew(goFC)) Then
                        logMsg = _T("變價檔資料無法新增, Line:") & csvLen + 1
                        WriteLog(logMsg)
                        errMsg = errMsg & logMsg & vbNewLine
                        Continue Do
                    Else
                        GoTo UpdateT01
                    End If
                Else
                    vSQL = "Update MenuItem Set ItemName = " & QuotStr(MI.ItemName)
                    vSQL = vSQL & " , Price1 = " & ValFS(MI.Price1)
                    vSQL = vSQL & " , Price2 = " & ValFS(MI.Price2)
                    vSQL = vSQL & " , Price3 = " & ValFS(MI.Price3)
                    vSQL = vSQL & " , UpdDate =  " & gGetDate
                    vSQL = vSQL & " WHERE ItemCode = " & QuotStr(MI.ItemCode)

                    goFC.Execute(vSQL)
                End If
            Else


                ' Items are matched by TypeNo plus ItemName; a match is updated in place,
                ' otherwise the item is added.
                vSQL = "Select RNo, ItemNo FROM MENUITEM "
                vSQL = vSQL & " WHERE TypeNo = " & ValFS(MI.TypeNo)
                vSQL = vSQL & "   AND ItemName = " & QuotStr(MI.ItemName)
                cmDS = goFC.Execute(vSQL)
                If cmDS.EOF Then
                    ' Before adding, the file's ItemNo is checked for a clash within the type; a
                    ' number not in use is kept as given.
                    vSQL = "Select RNo, ItemNo FROM MENUITEM "
                    vSQL = vSQL & " WHERE TypeNo = " & ValFS(MI.TypeNo)
                    vSQL = vSQL & "   AND ItemNo = " & QuotStr(MI.ItemNo)
                    cmDS = goFC.Execute(vSQL)
                    If cmDS.EOF Then
                    Else
                        ' On a clash the item takes one more than the highest number below 900 in
                        ' its type. For example, existing 1, 5, 37 and 901 give 38.
                        vSQL = "Select Max(ItemNo) as MaxNo FROM MENUITEM"
                        vSQL = vSQL & " WHERE TypeNo = " & ValFS(MI.TypeNo)

                        vSQL = vSQL & "   And ItemNo < 900 "
                        cmDS = goFC.Execute(vSQL)
                        MI.ItemNo = CInt(ValFS(cmDS!MaxNo & "") + 1)
                    End If
                    '資料不存在,則新增
                    If Not (MI.AddNew(goFC)) Then
                        logMsg = _T("變價檔資料無法新增, Line:") & csvLen + 1
                        WriteLog(logMsg)
                        errMsg = errMsg & logMsg & vbNewLine
                        Continue Do
                    Else
                        GoTo UpdateT01
                    End If
                End If
                ' cmDS still holds the name lookup here, and its RNo identifies the record that
                ' Update rewrites.
                MI.RNo = cmDS!RNo & ""
                ' An incoming ItemNo below 900 is replaced by the stored one, so an update keeps
                ' the item's existing number; a file value of 900 or more is written as is.
                If ValFS(MI.ItemNo) < 900 Then
                    MI.ItemNo = ValFS(cmDS!ItemNo & "")
                End If

                If Not (MI.Update(goFC)) Then
                    logMsg = _T("變價檔資料無法更新, Line:") & csvLen + 1
                    WriteLog(logMsg)
                    errMsg = errMsg & logMsg & vbNewLine
                    Continue Do
                End If
            End If
' Reached after every successful add or update, either by falling through or by GoTo UpdateT01, so
' readCnt counts changed items only.
UpdateT01:
            readCnt = readCnt + 1

            If gvCustApp = "TALNONOR" Then
                logMsg = _T("變價項目:") & MI.ItemCode & _T(", 品名:") & MI.ItemName & _T(", 類別代號:") & MI.TypeNo
                WriteLog(logMsg)

            Else
                logMsg = _T("變價項目:") & MI.ItemName & _T(", 類別代號:") & MI.TypeNo
                WriteLog(logMsg)

            End If
            errMsg = errMsg & logMsg & vbNewLine
        Loop

        logMsg = "異動品項數: " & readCnt
        ' The summary reaches the caller only through the ByRef pvProcMsg.
        pvProcMsg = logMsg
        ProcPCfile = True

ExitHere:
        ' Errors during Close are ignored so cleanup cannot re-enter ErrorHand. This exit is
        ' shared by success, header rejection and handled errors.
        On Error Resume Next
        objReader.Close()

        Exit Function
ErrorHand:
        ErrorProc("bmMenuProc_ProcPCfile:" & sError)
        ' Resume ExitHere clears the error state and runs the cleanup, so the reader is closed and
        ' False is returned.
        Resume ExitHere

    End Function

    ''' <summary>
    ''' Each TABLECSV marker opens a section whose next line lists column names, and every later
    ''' line up to the next marker is a data row for that table. Returns True once the file is fully
    ''' read. An invalid name, or a MENUTYPE section without TypeNo, stops the run with False, and
    ''' rows already applied stay in the tables.
    ''' </summary>
    Public Function ProcTCfile(ByVal pvTCFile As String, ByRef pvProcMsg As String) As Boolean
        On Error GoTo ErrorHand
        ProcTCfile = False
        Dim chFile As String = pvTCFile

        Dim logMsg As String = _T("處理類別更新檔:") & chFile
        WriteLog(logMsg)
        Dim objReader As New System.IO.StreamReader(chFile, System.Text.Encoding.Default)
        Dim updCnt As Integer = 0
        Dim tableString As String = ""
        Dim insFieldstring As String = ""
        Dim cmFlag As String
        Dim cmTypeN As String
        Dim insValstring As String = ""
        Dim cmItemType As String
        Dim cmItemN As String
        Dim valstr As String

        'TableCSV, menutype
        'TypeNo,TypeName,CtrlFlag
        '3000,未知,2
        'tableCSV, menuitem
        'TypeNo,ItemNo,ItemName
        Dim cmLine_Arr() As String
        Dim cmLine_Last As Integer = 0
        Dim iField As Integer
        Dim typeNoLoc As Integer
        Dim ctrlFlagLoc As Integer
        Dim typeNameLoc As Integer
        Dim itemNameLoc As Integer
        Dim itemTypeLoc As Integer
        Do Until objReader.EndOfStream = True

            valstr = objReader.ReadLine()
            cmLine_Last = cmLine_Last + 1

            ' The marker is matched case-sensitively on the first eight characters. The name is
            ' uppercased, so "TABLECSV,menutype" selects MENUTYPE.
            If LeftFS(valstr, 8) = "TABLECSV" Then
                tableString = UCase(Mid(valstr, 10)) '跳過 TABLECSV,
                ' The table name is screened as an identifier because it is concatenated straight
                ' into the INSERT.
                If Not IsColumnName(tableString) Then
                    logMsg = _T("類別更新檔欄位名稱錯誤")
                    WriteAPLog(App.EXEName, _T("變價作業"), logMsg, Nothing)
                    GoTo ExitHere
                End If

                'CHGDATE是系統最後更新時間
                '不需要作看更新時間的比對

                valstr = objReader.ReadLine()
                cmLine_Last = cmLine_Last + 1

                ' -1 marks a MENUTYPE column not found yet. The item columns default to index 0
                ' instead, so a header lacking ITEMTYPE or ITEMNAME makes those lookups read the
                ' first field.
                typeNoLoc = -1
                ctrlFlagLoc = -1
                typeNameLoc = -1
                itemNameLoc = 0
                itemTypeLoc = 0
                cmLine_Arr = Split(valstr, ",")


                Dim sArrTitle As String

                For iField = 0 To UBound(cmLine_Arr)
                    If Trim(tableString) = "MENUTYPE" Then
                        sArrTitle = UCase(cmLine_Arr(iField))
                        Select Case sArrTitle
                            Case "TYPENO"
                                typeNoLoc = iField
                            Case "TYPENAME"
                                typeNameLoc = iField
                            Case "CTRLFLAG"
                                ctrlFlagLoc = iField
                                ' CTRLFLAG skips both the name check and the column list, matching
                                ' the value loop below, which skips the same position, so the
                                ' INSERT never sets it.
                                Continue For
                        End Select
                    End If

                    If Trim(tableString) = "MENUITEM" Then
                        sArrTitle = UCase(cmLine_Arr(iField))
                        Select Case sArrTitle
                            Case "ITEMNAME"
                                itemNameLoc = iField
                            Case "ITEMTYPE"
                                itemTypeLoc = iField
                        End Select
                    End If

                    If Not IsColumnName(cmLine_Arr(iField)) Then
                        logMsg = _T("類別更新檔欄位名稱錯誤")
                        WriteAPLog(App.EXEName, _T("變價作業"), logMsg, Nothing)
                        GoTo ExitHere
                    End If

                    ' The column list is rebuilt for each section, starting from field 0.
                    If iField = 0 Then
                        insFieldstring = cmLine_Arr(0)
                    Else
                        insFieldstring = insFieldstring & "," & cmLine_Arr(iField)
                    End If
                Next

                ' The first data row is read at the top of the loop, so a section with no rows
                ' ends at the next marker line or at the end of the file.
                Continue Do
            End If


            cmLine_Arr = Split(valstr, ",")

            If tableString = "MENUTYPE" Then
                If typeNoLoc = -1 Then
                    logMsg = _T("類別更新檔欄位名稱錯誤")
                    WriteAPLog(App.EXEName, _T("變價作業"), logMsg, Nothing)
                    GoTo ExitHere
                End If

                ' updCnt counts MENUTYPE data rows, including rows that only delete; MENUITEM rows
                ' are not counted.
                updCnt = updCnt + 1
                cmTypeN = cmLine_Arr(typeNoLoc)
                If typeNameLoc > -1 Then
                    cmFlag = UCase(UnQuot(cmLine_Arr(typeNameLoc)))
                Else
                    cmFlag = ""

                End If
                '處理MENUTYPE及MENUITEM
                vSQL = "Delete from menutype where typeno = " & ValFS(cmTypeN)
                ' A type is replaced wholesale: its type row, notes and items are deleted before
                ' reinsertion. Items removed here come back only if a later MENUITEM section of
                ' the file supplies them.
                goFC.Execute(vSQL)

                vSQL = "Delete from menunote where typeno = " & ValFS(cmTypeN)
                goFC.Execute(vSQL)

                vSQL = "Delete from menuitem where typeno = " & ValFS(cmTypeN)
                goFC.Execute(vSQL)

                ' A TypeName of *DELETE*, after unquoting and in any case, makes the row a pure
                ' deletion with no INSERT.
                If cmFlag = "*DELETE*" Then
                    Continue Do
                End If

            End If


            Dim iCols As Integer
            For iCols = 0 To (UBound(cmLine_Arr))
                If Trim(tableString) = "MENUTYPE" Then
                    '先將 ctrlFlag跳過不去更新
                    Select Case iCols
                        Case ctrlFlagLoc
                            Continue For
                    End Select
                End If

                '如沒有值, 給 NULL
                If Len(cmLine_Arr(iCols)) < 1 Then
                    ' The word NULL passes through SqlLiteral as the SQL keyword.
                    cmLine_Arr(iCols) = "NULL"
                End If

                '處理連鎖店的"#...#"語法改成"'"
                If LeftFS(cmLine_Arr(iCols), 1) = "#" Then
                    ' Every # in the field becomes a single quote, so #Coke# turns into 'Coke',
                    ' which SqlLiteral then treats as a quoted string.
                    cmLine_Arr(iCols) = Replace(cmLine_Arr(iCols), "#", "'")
                End If
                If iCols = 0 Then
                    insValstring = SqlLiteral(cmLine_Arr(0))
                Else
                    insValstring = insValstring & "," & SqlLiteral(cmLine_Arr(iCols))
                End If
            Next
            ' In MENUTYPE sections itemTypeLoc stays 0, so the first field is read here; only the
            ' values S1 or SN trigger the deletion below.
            cmItemType = UnQuot(cmLine_Arr(itemTypeLoc))


            If cmItemType = "S1" Or cmItemType = "SN" Then

                ' The name is passed through SqlLiteral so it is compared as a quoted string
                ' against Remark, the same cleanup ProcPCfile performs.
                cmItemN = SqlLiteral(cmLine_Arr(itemNameLoc))

                vSQL = "Delete from menuitem where typeno > 10000 "
                vSQL = vSQL & " and remark = " & cmItemN
                goFC.Execute(vSQL)
                ' DoEvents lets pending window messages run between rows.
                DoEvents()

            End If

            ' The INSERT runs once per data row, with columns from the section header and values
            ' in the same field order.
            bmADODB.vSQL = "INSERT INTO " & tableString
            bmADODB.vSQL = bmADODB.vSQL & " ( " & insFieldstring & " ) "
            bmADODB.vSQL = bmADODB.vSQL & " Values ( " & insValstring & " ) "
            goFC.Execute(vSQL)
        Loop

        logMsg = _T("異動類別數: ")
        logMsg = logMsg & updCnt
        pvProcMsg = logMsg
        ProcTCfile = True

ExitHere:
        On Error Resume Next
        objReader.Close()

        Exit Function
ErrorHand:
        ErrorSave("bmMenuProc_ProcTCfile")
        Resume ExitHere

    End Function

    ''' <summary>
    ''' Accepts a name that, once trimmed, is non-empty and made only of letters, digits and
    ''' underscores. Char.IsLetterOrDigit accepts any Unicode letter. For example, "Price_1" passes,
    ''' while "Item Name" and "a;b" fail.
    ''' </summary>
    Private Function IsColumnName(ByVal pvName As String) As Boolean
        Dim sName As String = Trim(pvName)
        If sName.Length = 0 Then Return False
        For Each c As Char In sName
            If Not (Char.IsLetterOrDigit(c) OrElse c = "_"c) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Turns one CSV field into SQL text. Empty or NULL becomes the keyword NULL. A single-quoted
    ''' value has its doubled quotes collapsed and is requoted through QuotStr, and a double-quoted
    ''' value is unquoted and requoted. A plain number is returned bare, and anything else is
    ''' quoted.
    ''' </summary>
    Private Function SqlLiteral(ByVal pvVal As String) As String
        Dim sVal As String = Trim(pvVal)
        Dim dNum As Decimal
        If sVal.Length = 0 OrElse UCase(sVal) = "NULL" Then Return "NULL"
        If sVal.Length >= 2 AndAlso sVal.StartsWith("'") AndAlso sVal.EndsWith("'") Then
            Return QuotStr(Replace(sVal.Substring(1, sVal.Length - 2), "''", "'"))
        End If
        If sVal.Length >= 2 AndAlso sVal.StartsWith("""") AndAlso sVal.EndsWith("""") Then
            Return QuotStr(UnQuot(sVal))
        End If
        ' Only an optional sign and a decimal point are allowed, parsed with the invariant
        ' culture, so "-12.5" stays bare while "1,000" or "1e3" is quoted.
        If Decimal.TryParse(sVal, System.Globalization.NumberStyles.AllowLeadingSign Or System.Globalization.NumberStyles.AllowDecimalPoint, System.Globalization.CultureInfo.InvariantCulture, dNum) Then
            Return sVal
        End If
        Return QuotStr(sVal)
    End Function


End Module
