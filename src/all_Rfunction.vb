' Generates R script text from the program's variable records and writes it to a file.
' wrtRDataSteps writes a header that loads the data into LanveRenR. It adds steps that build
' population-selection flags and derived variables, then label vectors, appending the R function
' text returned by wrtdtmgfunction before those steps. newvarFunctionsStr is shared state:
' wrtRDataSteps resets it, addNewvarFunctionStr and chkNaddnewvarFunctionStr fill it, and
' wrtdtmgfunction reads it. winput575 writes records into a0.vtxt that wrtRDataSteps later turns
' into R statements.
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Math
Imports System.Array
Imports System.Data.OleDb

Partial Public Class all_Rfunction

    Private nx, ny, nbg, nlg, nrg, nadjv, nmdl As Integer
    ''' <summary>
    ''' Each array is declared with upper bound 100, so it holds indexes 0 through 100.
    ''' </summary>
    Private ylv(100), xlv(100), alv(100) As Integer
    Private x(100), xb(100) As String
    Private xlbl As String
    Private y(100), yb(100) As String
    Private ylbl As String
    Private ydist() As String
    Private bvar As String
    Private bgp(), bglbl() As String
    Private bvlbl As String
    Private lvar As String
    Private lgp(), lglbl() As String
    Private lvlbl As String
    Private rvar As String
    Private rgp(), rglbl() As String
    Private rvlbl As String
    Private mdl(3) As String
    Private avlbl As String
    Private adjvlbl(3), adjvlist(3) As String
    Public str_dtmg1 As String
    ''' <summary>
    ''' Space-separated list of function names, kept free of duplicates by chkNaddnewvarFunctionStr
    ''' and reset at the start of each wrtRDataSteps run.
    ''' </summary>
    Public newvarFunctionsStr As String

    ''' <summary>
    ''' Appends nvfun to newvarFunctionsStr once, when the formula uses it. By default the formula
    ''' must contain "&lt;- nvfun(" and with k = 1 it must contain "#nvfun"; both tests ignore case.
    ''' </summary>
    Public Sub chkNaddnewvarFunctionStr(ByVal nvformulaStr As String, ByVal nvfun As String, Optional ByVal k As Integer = 0)
        Dim ChkFor As String = "<- " & nvfun & "("
        If k = 1 Then ChkFor = "#" & nvfun
        ' The list and the name are padded with spaces so only whole names match: with the list "
        ' recode", asking for "rec" searches " rec " in "  recode " and finds nothing, so "rec" is
        ' added.
        If InStr(1, nvformulaStr, ChkFor, CompareMethod.Text) > 0 AndAlso InStr(1, " " & Me.newvarFunctionsStr & " ", " " & nvfun & " ", CompareMethod.Text) <= 0 Then
            Me.newvarFunctionsStr = Me.newvarFunctionsStr & " " & nvfun
        End If
    End Sub

    Public Sub addNewvarFunctionStr(ByVal nvformulaStr As String)
        '*** Check if there is any dtmg function ****
        If Trim(nvformulaStr) <> "" Then
            ' Each space-separated word of a0.RnvformulaStr is a candidate function name tested
            ' against nvformulaStr.
            Dim cwps As String() = Split(a0.RnvformulaStr, " ")
            For k = 0 To UBound(cwps)
                ' varstat and varprofile are looked for as "#" markers rather than as "<- name("
                ' calls.
                If cwps(k) = "varstat" Or cwps(k) = "varprofile" Then
                    chkNaddnewvarFunctionStr(nvformulaStr, cwps(k), 1)
                Else
                    chkNaddnewvarFunctionStr(nvformulaStr, cwps(k))
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Joins the text of the control named by each word of functionlistStr, each piece preceded by
    ''' a line break. A blank list returns the placeholder "#--#" instead of an empty string.
    ''' </summary>
    Public Function wrtdtmgfunction(ByVal functionlistStr As String) As String
        Dim dtmgfuncStr As String = ""
        If Trim(functionlistStr) = "" Then
            wrtdtmgfunction = "#--#"
            Exit Function
        End If
        Dim cwps As String() = Split(Trim(functionlistStr), " ")
        For k = 0 To UBound(cwps)
            Dim fromTextboxStr As String = ""
            ' Names with no matching control fall back to the allOthers text, so that text can
            ' appear once per unmatched name.
            If Me.Controls.ContainsKey(cwps(k)) Then
                fromTextboxStr = Me.Controls(cwps(k)).Text
            Else
                fromTextboxStr = Me.allOthers.Text
            End If
            dtmgfuncStr = dtmgfuncStr & vbCrLf & fromTextboxStr
        Next
        Return dtmgfuncStr
    End Function

    ''' <summary>
    ''' Writes the R script in three parts, in this order: the header, the function text, and then
    ''' the data steps.
    ''' </summary>
    Public Sub wrtRDataSteps(ByVal tblPath As String, ByVal outRFname As String, ByVal append As Boolean,
                                ByVal wrtvlabel As Boolean, Optional ByVal wrtnewvardst As Boolean = False, Optional ByVal Rversion As String = "0")
        '***** set working directory
        Dim wkpath As String = Replace(a0.wkpath, "\", "/") & "/" & tblPath
        Dim ssdnm = fname2name(a0.ssdname)
        Dim dtmgdptname = Replace(a0.ssdpath, "\", "/") & "/" & ssdnm & ".Rdata"
        Dim cwps, cwps1, cwps2 As String(), cw, cw1, RLibLocStr As String
        Dim rf_vart As String = ""
        '*** Revised 05/18/2019 ***
        If Len(Rversion) > 3 AndAlso Mid(Rversion, 4, 1) <> ";" Then Rversion = Mid(Rversion, 1, 3) & ";" & Mid(Rversion, 4)
        ' "0" means no version was given, so three characters taken from position 2 of
        ' a0.RdefaultVersion are used.
        If Rversion = "0" Then Rversion = Mid(a0.RdefaultVersion, 2, 3)
        RLibLocStr = a0.myPath & "/R" & Mid(Rversion, 1, 3) & "/library"
        cw = "R.Version4RUN<-" & Rversion & ";"
        cw = cw & vbCrLf & "R.LibLocation <- """ & RLibLocStr & """"
        cw = cw & vbCrLf & "#***************** Regarding ALL Following R Functions ********************"
        cw = cw & vbCrLf & "#***** COPYRIGHT (c) 2010 Sample Analytics, ALL RIGHT RESERVED *************"
        cw = cw & vbCrLf & "#******************* www.vendor.example ***********************************"
        cw = cw & vbCrLf & "#**************************************************************************"
        cw = cw & vbCrLf & "Sys.setlocale(""LC_TIME"", ""C"")"
        cw = cw & vbCrLf & "library(doBy,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(plotrix,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(stringi,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(stringr,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(survival,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(rms,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(nnet,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(car,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "library(mgcv,lib.loc=R.LibLocation)"
        cw = cw & vbCrLf & "pdfwd<-" & a0.pdfwd & "; pdfht<-" & a0.pdfht
        cw = cw & vbCrLf & "setwd(""" & wkpath & """)"
        cw = cw & vbCrLf & "load(""" & dtmgdptname & """)"
        ' If the loaded file has no object named LanveRenR, the first object listed by ls() is
        ' used.
        cw = cw & vbCrLf & "if (length(which(ls()==""LanveRenR""))==0) LanveRenR<-get(ls()[1])"
        ' Column names are uppercased to match the uppercased names used for labels here and in
        ' winput575.
        cw = cw & vbCrLf & "names(LanveRenR)<-toupper(names(LanveRenR))"
        Dim outdtmgdpt As String = Replace(a0.wkpath & "\datastep\_tmpnewvardst.dst", "\", "/")
        Dim outhtmnm As String = Replace(a0.wkpath & "\datastep\" & a0.projname & "_datastep.lst", "\", "/")
        If Not System.IO.Directory.Exists(a0.wkpath & "\datastep\") Then
            System.IO.Directory.CreateDirectory(a0.wkpath & "\datastep\")
        End If
        Dim cw2 As String = ""
        ' When a new-variable file is requested, the R code first truncates it, and each created
        ' column is then appended through DFMDST.
        If wrtnewvardst Then
            cw2 = cw2 & vbCrLf & "nvdst.fname<-""" & outdtmgdpt & """"
            cw2 = cw2 & vbCrLf & "write.table("""", file=nvdst.fname,quote=FALSE,col.names=FALSE,row.names=FALSE,append=FALSE)"
        End If
        ' Attaching and sinking happen only when selection criteria or derived variables exist,
        ' and the detach and sink() further down use the same condition so the two stay paired.
        If a0.npopslt > 0 Or a0.nnv > a0.nv Then
            cw2 = cw2 & vbCrLf & "attach(LanveRenR)"
            cw2 = cw2 & vbCrLf & "sink(""" & outhtmnm & """)"
        End If
        Me.newvarFunctionsStr = "" ''Reset newvarFunctionsStr to empty
        Dim popsltvarstr As String = ""
        ' Builds cumulative selection flags: for k = 2, POPSLT.STEP2 is 1 only where POPSLT.STEP1
        ' and POPSLT.CRITERIA2 are both 1.
        If a0.npopslt > 0 Then
            Dim vv As String = ""
            For k = 1 To a0.npopslt
                If Trim(a0.popslt(k)) > "" Then
                    ' Field 3 of the Chr(0)-separated record holds the R condition.
                    cwps = Split(a0.popslt(k), Chr(0))
                    vv = cwps(3)
                    cw2 = cw2 & vbCrLf & "print(""Create new variable: POPSLT.CRITERIA" & k & """)"
                    cw2 = cw2 & vbCrLf & "POPSLT.CRITERIA" & k & "<-ifelse((" & vv & "),1,0)"
                    If wrtnewvardst Then
                        cw2 = cw2 & vbCrLf & "DFMDST(data.frame(POPSLT.CRITERIA" & k & "), nvdst.fname)"
                    End If
                    cw2 = cw2 & vbCrLf & "LanveRenR<-cbind(LanveRenR,POPSLT.CRITERIA" & k & ")"
                    If k > 1 Then
                        cw2 = cw2 & vbCrLf & "print(""Creating new variable: POPSLT.STEP" & k & """)"
                        cw2 = cw2 & vbCrLf & "POPSLT.STEP" & k & "<-ifelse((POPSLT.STEP" & k - 1 & "==1 & POPSLT.CRITERIA" & k & "==1),1,0)"
                        If wrtnewvardst Then
                            cw2 = cw2 & vbCrLf & "DFMDST(data.frame(POPSLT.STEP" & k & "), nvdst.fname)"
                        End If
                        cw2 = cw2 & vbCrLf & "LanveRenR<-cbind(LanveRenR,POPSLT.STEP" & k & ")"
                    Else
                        ' STEP1 is a plain copy and is not bound into LanveRenR.
                        cw2 = cw2 & vbCrLf & "POPSLT.STEP1<-POPSLT.CRITERIA1"
                    End If
                    ' These names are kept so the loose workspace copies can be removed once bound
                    ' into LanveRenR.
                    If popsltvarstr > "" Then popsltvarstr = popsltvarstr & ","
                    popsltvarstr = popsltvarstr & "POPSLT.CRITERIA" & k & ",POPSLT.STEP" & k
                End If
            Next
        End If
        ' Records nv+1 through nnv are derived variables; the first pass only collects the names
        ' to rm later.
        If a0.nnv > a0.nv Then
            For k = a0.nv + 1 To a0.nnv
                If Trim(a0.vtxt(k)) > "" Then
                    cwps = Split(a0.vtxt(k), Chr(0))
                    ' A formula starting with "#" (such as winput575's "#adjusting#" records)
                    ' keeps its name out of the rm list.
                    If Mid(Trim(cwps(3)), 1, 1) <> "#" Then
                        If rf_vart > "" Then
                            rf_vart = rf_vart & "," & cwps(0)
                        Else
                            rf_vart = cwps(0)
                        End If
                    End If
                End If
            Next

            For k = a0.nv + 1 To a0.nnv
                If Trim(a0.vtxt(k)) > "" Then
                    cwps = Split(a0.vtxt(k), Chr(0))
                    ' Records which function texts this formula needs, so wrtdtmgfunction can emit
                    ' them.
                    addNewvarFunctionStr(cwps(3))
                    cw2 = cw2 & vbCrLf & "print(""Creating new variable: " & cwps(0) & """)"
                    ' The formula is split on ";" and every non-blank segment not starting with
                    ' "#" is emitted as its own R line.
                    cwps1 = Split(cwps(3), ";")
                    For ip = 0 To UBound(cwps1)
                        If Trim(cwps1(ip)) > "" AndAlso Mid(Trim(cwps1(ip)), 1, 1) <> "#" Then
                            cw2 = cw2 & vbCrLf & cwps1(ip)
                        End If
                    Next
                    If wrtnewvardst Then
                        cw2 = cw2 & vbCrLf & "DFMDST(data.frame(" & cwps(0) & "), nvdst.fname, " & cwps(1) & ")"
                    End If
                    ' Formulas whose first segment is #varstat or #varprofile are not bound as
                    ' columns.
                    If Trim(cwps1(0)) <> "#varstat" And Trim(cwps1(0)) <> "#varprofile" Then
                        cw2 = cw2 & vbCrLf & "LanveRenR<-cbind(LanveRenR," & cwps(0) & ")"
                    End If
                End If
            Next
        End If
        ' The rm calls come after every cbind so the columns survive in LanveRenR.
        If rf_vart > "" Then cw2 = cw2 & vbCrLf & "rm(" & rf_vart & ")"
        If Trim(popsltvarstr) > "" Then
            cw2 = cw2 & vbCrLf & "rm(" & popsltvarstr & ")"
        End If
        If a0.npopslt > 0 Or a0.nnv > a0.nv Then
            cw2 = cw2 & vbCrLf & "detach(LanveRenR)"
            cw2 = cw2 & vbCrLf & "sink()"
        End If

        ' Builds the R vectors vname and vlabel in step. They start with three fixed entries, then
        ' for each listed variable they add its name and its label, which falls back to the name
        ' when the label is blank.
        If wrtvlabel Then
            '*** generate variable names and labels *********
            Dim vlbl As String = """_N_"",""_STAT_"",""_TOTAL_"""
            Dim vlblcn As String = """样本量(%)"",""统计量"",""合计"""
            Dim llvlb As Boolean = False
            For varlvw = 0 To MainFrame.varvw.Items.Count - 1
                cw1 = MainFrame.varvw.Items(varlvw).SubItems(1).Text.Trim()
                If cw1 > "" Then
                    ' The list's second column holds the index into a0.vtxt.
                    cwps1 = Split(a0.vtxt(CInt(cw1)), Chr(0))
                    If UBound(cwps1) >= 5 Then
                        cwps1(4) = cwps1(4).Replace("""", "")
                        cwps1(5) = cwps1(5).Replace("""", "")
                        If cwps1(4).Trim() = "" Then cwps1(4) = cwps1(0)
                        If cwps1(5).Trim() = "" Then cwps1(5) = cwps1(2)
                        If vlbl > "" Then
                            vlbl = vlbl & ","
                            vlblcn = vlblcn & ","
                        End If
                        vlbl = vlbl & """" & cwps1(0).Trim().ToUpper() & """"
                        vlblcn = vlblcn & """" & cwps1(4).Trim() & """"
                        ' A variable with a nonzero field 1 also gets one entry per level: its
                        ' codes are tab-separated in field 2 and their labels in field 5.
                        If cwps1(1) > 0 Then
                            cwps = Split(cwps1(2), vbTab)
                            cwps2 = Split(cwps1(5), vbTab)
                            For ck = 0 To UBound(cwps)
                                ' Only numeric codes that are zero or greater get an entry, named
                                ' like "SEX.1".
                                If IsNumeric(cwps(ck)) AndAlso cwps(ck) >= 0 Then
                                    If vlbl > "" Then
                                        vlbl = vlbl & ","
                                        vlblcn = vlblcn & ","
                                    End If
                                    vlbl = vlbl & """" & cwps1(0).Trim().ToUpper() & "." & Trim(cwps(ck)) & """"
                                    ' When the formula contains ",tmp.newcode)", the label is
                                    ' computed in R from the factor levels. Otherwise the matching
                                    ' field-5 label is used, or the code itself when there are
                                    ' fewer labels than codes.
                                    If InStr(cwps1(3), ",tmp.newcode)") > 0 Then vlblcn = vlblcn & "levels(factor(LanveRenR$" & cwps1(0).Trim().ToUpper() & "))[" & ck + 1 & "]" Else vlblcn = vlblcn & """  " & If(ck <= UBound(cwps2), cwps2(ck), cwps(ck)).Trim() & """"
                                End If
                            Next
                        End If
                        ' Once either string passes 40 characters it is flushed: the first flush
                        ' creates the vectors and later ones extend them with c(vname, ...).
                        If Len(vlbl) > 40 Or Len(vlblcn) > 40 Then
                            If llvlb = False Then
                                cw2 = cw2 & vbCrLf & "vname<-c(" & vlbl & ")"
                                cw2 = cw2 & vbCrLf & "vlabel<-c(" & vlblcn & ")"
                            Else
                                cw2 = cw2 & vbCrLf & "vname<-c(vname," & vlbl & ")"
                                cw2 = cw2 & vbCrLf & "vlabel<-c(vlabel," & vlblcn & ")"
                            End If
                            llvlb = True
                            vlbl = ""
                            vlblcn = ""
                        End If
                    End If
                End If
            Next
            ' Flushes whatever is still pending after the loop.
            If vlbl > "" Then
                If llvlb = False Then
                    cw2 = cw2 & vbCrLf & "vname<-c(" & vlbl & ")"
                    cw2 = cw2 & vbCrLf & "vlabel<-c(" & vlblcn & ")"
                Else
                    cw2 = cw2 & vbCrLf & "vname<-c(vname," & vlbl & ")"
                    cw2 = cw2 & vbCrLf & "vlabel<-c(vlabel," & vlblcn & ")"
                End If
            End If
        End If
        cw2 = cw2 & vbCrLf & "slt.vname<-c(" & getsltvarnamestring() & ")"
        ' The file is written with the rencode encoding, and append chooses between adding to it
        ' and overwriting it.
        Dim trw = New IO.StreamWriter(outRFname, append, System.Text.Encoding.GetEncoding(rencode))
        trw.WriteLine(cw)
        ' Adds the datadst text to the function list so the DFMDST calls have code to run.
        If wrtnewvardst Then Me.newvarFunctionsStr = Me.newvarFunctionsStr & " datadst"
        Dim dtmgfunc As String = wrtdtmgfunction(Me.newvarFunctionsStr)
        ' The steps follow the function text so every function is defined before R reaches a call
        ' to it. A blank function text drops cw2 entirely, while an empty list yields "#--#" and
        ' still lets the steps out.
        If dtmgfunc.Trim <> "" Then
            trw.WriteLine(dtmgfunc)
            trw.WriteLine(cw2)
        End If
        trw.Close()
    End Sub

    ''' <summary>
    ''' Turns one adjustment request into derived-variable records: for each variable in cwps(0) it
    ''' stores a "NAME.PRED" formula, plus "NAME.RESD" when varlmd is empty. It then refreshes the
    ''' variable view.
    ''' </summary>
    Public Sub winput575(ByVal parm, ByVal vset)
        Dim rsp As String() = Split(parm, Chr(0)), cwps As String() = Split(vset, Chr(0))
        Dim adjstr As String = ""
        Dim PopVary = txt2Rformula(cwps(7), True)
        Dim RtnVar As String = UCase(Trim(cwps(5)))
        Dim VarNm As String = UCase(Trim(cwps(3)))
        Dim vnames As String() = Split(UCase(cwps(0)), " ")
        Dim vlbls As String() = Split(UCase(cwps(1)), " ")
        Dim yctls As String = cwps(33)
        ' Each "S" in the flag string becomes "1".
        Dim sxfctls As String = Replace(UCase(cwps(25)), "S", "1")
        Dim bctstr As String = UCase(Trim(cwps(15)))
        Dim varlmd As String = UCase(Trim(cwps(6)))
        ' varlmd is kept only when it is numeric and cwps(15) is non-blank, which also decides
        ' whether residuals are made.
        If Not IsNumeric(varlmd) Or bctstr = "" Then varlmd = ""
        ' An empty population condition fits on every row of LanveRenR; otherwise WD1 is the
        ' subset of rows that meet the condition.
        If PopVary = "" Then
            adjstr = "WD1<-LanveRenR;"
        Else
            adjstr = "WD1<-LanveRenR[(" & PopVary & "),];"
        End If
        ' Spaces become quoted separators: "AGE SEX" yields pr.xx<-c("AGE","SEX").
        adjstr = adjstr & "pr.xx<-c(""" & Replace(VarNm, " ", """,""") & """);"
        adjstr = adjstr & "pr.xf<-c(" & Replace(yctls, " ", ",") & ");"
        adjstr = adjstr & "pr.sxf<-c(" & Replace(sxfctls, " ", ",") & ");"
        adjstr = adjstr & "pr.btx<-c(""" & RtnVar & """,""" & bctstr & """,""" & varlmd & """);"
        ' Begins with "#", so wrtRDataSteps skips this segment when writing R and leaves the .PRED
        ' variable out of its rm list.
        Dim adjstr3 As String = "#" & VarNm & "#" & cwps(25) & "#" & cwps(7) & "#" & RtnVar & "#" & bctstr & "#" & varlmd & ";"
        Dim sxflag As Integer = InStr(1, sxfctls, "1")
        For k = 0 To UBound(vnames)
            Dim rtvnm As String = vnames(k)
            Dim rtvlbl As String = vlbls(k)
            Dim vid1 = varname2varid(rtvnm)
            ' The new records' labels come from field 4 of the source variable's record.
            Dim vlbl2 As String = Split(a0.vtxt(vid1), Chr(0))(4)
            Dim outvarnm1 As String = rtvnm & ".PRED"
            Dim outvarnm2 As String = rtvnm & ".RESD"
            Dim adjstr2 As String = "#adjusting#" & rtvnm & "#" & rtvlbl & adjstr3
            adjstr2 = adjstr2 & adjstr & "pr.list <- getpred(WD1,LanveRenR,pr.xx,pr.xf,pr.sxf,pr.btx,""" & rtvnm & """,""" & rtvlbl & """);"
            ' The helper objects are removed right after getpred so each variable's code starts
            ' clean.
            adjstr2 = adjstr2 & "rm(WD1,pr.xx,pr.xf,pr.sxf,pr.btx);"
            adjstr2 = adjstr2 & outvarnm1 & " <- pr.list[[1]];"
            Dim wrtto As Integer = 0
            ' An existing derived variable (id above nv) is overwritten in place. A missing name
            ' (-1) gets a new slot at nnv+1 and a new view entry. An id from 1 to nv is left
            ' untouched.
            Dim vnid As Object = varname2varid(outvarnm1)
            If vnid > a0.nv Then
                wrtto = vnid
            ElseIf vnid = -1 Then
                a0.nnv = a0.nnv + 1
                wrtto = a0.nnv
            End If
            If wrtto > 0 Then
                ' The record layout matches what wrtRDataSteps reads: name, "0", "0", formula,
                ' label and a trailing blank field.
                a0.vtxt(wrtto) = outvarnm1 & Chr(0) & "0" & Chr(0) & "0" & Chr(0)
                a0.vtxt(wrtto) = a0.vtxt(wrtto) & adjstr2 & Chr(0)
                a0.vtxt(wrtto) = a0.vtxt(wrtto) & vlbl2 & " predicted"
                a0.vtxt(wrtto) = a0.vtxt(wrtto) & Chr(0) & " "
                If vnid = -1 Then MainFrame.varvw.addNewVariable(wrtto, True)
            End If

            ' The residual formula only reads pr.list, so it relies on the .PRED record appearing
            ' earlier in a0.vtxt.
            If varlmd = "" Then
                '' residual
                adjstr2 = outvarnm2 & " <- pr.list[[2]];"
                wrtto = 0
                vnid = varname2varid(outvarnm2)
                If vnid > a0.nv Then
                    wrtto = vnid
                ElseIf vnid = -1 Then
                    a0.nnv = a0.nnv + 1
                    wrtto = a0.nnv
                End If
                If wrtto > 0 Then
                    a0.vtxt(wrtto) = outvarnm2 & Chr(0) & "0" & Chr(0) & "0" & Chr(0)
                    a0.vtxt(wrtto) = a0.vtxt(wrtto) & adjstr2 & Chr(0)
                    a0.vtxt(wrtto) = a0.vtxt(wrtto) & vlbl2 & " residual"
                    a0.vtxt(wrtto) = a0.vtxt(wrtto) & Chr(0) & " "
                    If vnid = -1 Then MainFrame.varvw.addNewVariable(wrtto, True)
                End If
            End If
        Next
        ' Moves the tree view's selection to the node at Nodes(1).Nodes(1).
        MainFrame.trvw.SelectedNode = MainFrame.trvw.Nodes(1).Nodes(1)
    End Sub

End Class
