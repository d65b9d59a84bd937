Module modLocationLocationLocation

    Private Const mcsCompany As String = "The Bridge"
    Private Const mcsProductName As String = "Location Location Location Demo VB.Net"
    Public gsCompany As String
    Public gsProductName As String
    Private Const mcsComma As String = ","
    Private Const mcsState As String = "State"
    Private Const mcsLocation As String = "Location"
    Private Const mcsScreenWidth As String = "Screen Width"
    Private Const mcsScreenHeight As String = "Screen Height"
    ''' <summary>
    ''' Subtracted from both the MDI client width and height, so a child filled or centered by the
    ''' MDI helpers stays this many pixels short of each edge.
    ''' </summary>
    Private Const mciFudge As Integer = 4

    Public Const gciWinCenter As Integer = 1
    Public Const gciWinTileHorizontal As Integer = 2
    Public Const gciWinTileVertical As Integer = 3
    Public Const gciWinCascade As Integer = 4
    Public Const gciWinArrangeIcons As Integer = 5

    Private mlVGAWidth As Integer = 640
    Private mlVGAHeight As Integer = 480
    Public glVGAWidth As Integer = mlVGAWidth
    Public glVGAHeight As Integer = mlVGAHeight
    Public ml800x600Width As Integer = 800
    Public ml800x600Height As Integer = 600
    Public ml1024x768Width As Integer = 1024
    Public ml1024x768Height As Integer = 768
    Public gl1280x768Width As Integer = 1280
    Public gl1280x768Height As Integer = 768
    Public ml1152x864Width As Integer = 1152
    Public ml1152x864Height As Integer = 864
    Public ml1280x1024Width As Integer = 1280
    Public ml1280x1024Height As Integer = 1024
    Public ml1400x1050Width As Integer = 1400
    Public ml1400x1050Height As Integer = 1050
    Public ml1600x1200Width As Integer = 1600
    Public ml1600x1200Height As Integer = 1200
    Public Enum eDock
        eLeft = 1
        eRight = 2
        eTop = 3
        eBottom = 4
        eFullScreen = 5
    End Enum

    ''' <summary>
    ''' The zone is kept in screen pixels. TB_CenterForm treats it as set only while TB_ZoneWidth +
    ''' TB_ZoneHeight &gt; 0, and TB_ZoneFullScreen clears it by zeroing both.
    ''' </summary>
    Public TB_ZoneLeft As Integer
    Public TB_ZoneTop As Integer
    Public TB_ZoneWidth As Integer
    Public TB_ZoneHeight As Integer

    ''' <summary>
    ''' The argument wins over gsCompany, which wins over the constant. Only direct callers can
    ''' override the company, because SetKeyProduct always calls this without an argument.
    ''' </summary>
    Public Function SetKeyCompany(Optional ByVal vntCompany As Object = Nothing) As String
        Dim sCompany As String

        If Not IsNothing(vntCompany) Then 'if something passed,
            sCompany = vntCompany 'then use it
        ElseIf gsCompany <> "" Then 'If the module var contains something
            sCompany = gsCompany 'Use it as default company name
        Else 'Nothing had been passed in as company, so use the default company
            sCompany = mcsCompany
        End If

        ' Relative path under HKEY_CURRENT_USER. A non-Nothing empty argument gives "Software\"
        ' with no company.
        SetKeyCompany = "Software\" & sCompany
    End Function

    ''' <summary>
    ''' The product part can only be overridden here. SetKeyForm always uses the default company and
    ''' product.
    ''' </summary>
    Public Function SetKeyProduct(Optional ByVal vntProductName As Object = Nothing) As String
        Dim sProductName As String

        'start with the company name
        sProductName = SetKeyCompany()

        'if they didn't pass anything....
        If IsNothing(vntProductName) Then
            'and we've been given a value in init.
            If gsProductName <> "" Then
                'append that to the company name
                sProductName = sProductName & "\" & gsProductName
            Else
                'append the default product name to the company name
                sProductName = sProductName & "\" & mcsProductName
            End If
            'if they passed something in....
        ElseIf Not IsNothing(vntProductName) Then
            'just add that name on
            sProductName = sProductName & "\" & vntProductName
        End If

        SetKeyProduct = sProductName
    End Function

    ''' <summary>
    ''' For example, "Software\The Bridge\Location Location Location Demo VB.Net\frmMain". Forms
    ''' with the same Name share one key unless vntFormName is given.
    ''' </summary>
    Public Function SetKeyForm(ByVal frm As Form, Optional ByVal vntFormName As Object = Nothing) As String
        Dim sFormName As String

        'start with the Company + Product
        sFormName = SetKeyProduct()
        'if they didn't pass a form name
        If IsNothing(vntFormName) Then
            'assign it the Form.Name
            sFormName = sFormName & "\" & frm.Name
            'if they passed a form name, they know better than us, so use it!
        ElseIf Not IsNothing(vntFormName) Then
            'trim just in case they passed blank spaces. IE debug.print with a comma at the end.
            sFormName = sFormName & "\" & Trim(vntFormName)
        End If
        SetKeyForm = sFormName
    End Function

    ''' <summary>
    ''' Acts only on a Normal window. With bConsiderTaskbar the zone and bAlreadyCentered are
    ''' ignored, and centering uses the work area instead.
    ''' </summary>
    Public Sub TB_CenterForm(ByVal frm As Form, Optional ByVal lOffsetLeftPixels As Integer = 0, _
        Optional ByVal lOffsetTopPixels As Integer = 0, Optional ByVal bConsiderTaskbar As Boolean = False, _
        Optional ByRef bAlreadyCentered As Object = Nothing)
        'same funcs as centerform32, just more "taskbar/zone" logic
        Dim lNewLeft As Integer
        Dim lNewTop As Integer
        Dim lScreenWidth As Integer
        Dim lScreenheight As Integer

        With Screen.PrimaryScreen.Bounds
            lScreenWidth = .Width
            lScreenheight = .Height
        End With

        With frm
            If .WindowState = FormWindowState.Normal Then
                If bConsiderTaskbar Then
                    'just use CenterForm32 (new and improved)
                    TB_CenterForm32(frm, lOffsetLeftPixels, lOffsetTopPixels)
                    Exit Sub
                Else
                    'else we're setting zones
                    If (TB_ZoneWidth + TB_ZoneHeight) > 0 Then
                        'if center of zone + width of form, => right side of screen
                        lNewLeft = TB_ZoneLeft + (TB_ZoneWidth \ 2) - (.Width \ 2) + lOffsetLeftPixels
                        lNewTop = TB_ZoneTop + (TB_ZoneHeight \ 2) - (.Height \ 2) + lOffsetTopPixels

                        ' The clamp is against the primary screen's full bounds, not the work
                        ' area. The right edge is checked before the left, so a form wider than
                        ' the screen ends at 0.
                        If lNewLeft + .Width > lScreenWidth Then
                            lNewLeft = lScreenWidth - .Width
                        ElseIf lNewLeft < 0 Then
                            lNewLeft = 0
                        End If
                        If lNewTop + .Height > lScreenheight Then
                            lNewTop = lScreenheight - .Height
                        ElseIf lNewTop < 0 Then
                            lNewTop = 0
                        End If
                    Else
                        'no zone, just center for screen
                        lNewLeft = ((lScreenWidth - .Width) \ 2) + lOffsetLeftPixels
                        lNewTop = ((lScreenheight - .Height) \ 2) + lOffsetTopPixels
                    End If
                    ' The flag is only ever set to True, so the caller must start it at False.
                    If .Left = lNewLeft And .Top = lNewTop Then
                        'return flag, if pass, that it's already centered
                        If Not IsNothing(bAlreadyCentered) Then bAlreadyCentered = True
                    Else
                        .SetBounds(lNewLeft, lNewTop, .Width, .Height)
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Passing bAlreadyCentered makes this a check only: the form is never moved and the result
    ''' stays False. The result is True only when the form was actually moved.
    ''' </summary>
    Public Function TB_CenterForm32(ByVal frm As Form, Optional ByVal lOffsetLeftPixels As Integer = 0, _
               Optional ByVal lOffsetTopPixels As Integer = 0, Optional ByRef bAlreadyCentered As Object = Nothing) As Boolean
        'Updated to include multiple monitors
        'this centers one form on the screen (either primary & secondary monitors, composite puke screen

        Dim lNewLeft As Integer
        Dim lNewTop As Integer
        Dim lScreenTop, lScreenLeft, lScreenWidth, lScreenHeight As Integer

        Call TB_GetDesktopWorkArea(lScreenLeft, lScreenTop, lScreenWidth, lScreenHeight)

        ' Work area 0,0,1920,1040 with an 800x600 form gives 560,220.
        lNewLeft = ((lScreenWidth - frm.Width) \ 2) + lScreenLeft + lOffsetLeftPixels
        lNewTop = ((lScreenHeight - frm.Height) \ 2) + lScreenTop + lOffsetTopPixels

        With frm
            If .WindowState = FormWindowState.Normal Then
                If (frm.Left <> lNewLeft) Or (frm.Top <> lNewTop) Then
                    If IsNothing(bAlreadyCentered) Then
                        .SetBounds(lNewLeft, lNewTop, .Width, .Height)
                        Return True 'that's all we have to do, .setbounds does the work
                    End If
                Else
                    'return flag, if pass, that it's already centered
                    If Not IsNothing(bAlreadyCentered) Then bAlreadyCentered = True
                End If
            End If
        End With
    End Function

    Public Function TB_GetDesktopWorkArea(ByRef lScreenLeft As Integer, ByRef lScreenTop As Integer, _
            ByRef lScreenWidth As Integer, ByRef lScreenHeight As Integer) As Boolean
        'this gets the screenleft, screentop, screenwidth, and screenheight for the current desktop
        'this will allow your code to be run on puke (and ignore the fact that there are 2 monitors
        'out there...)
        Dim rcWorkArea As Rectangle

        ' rcWorkArea is still its default, an empty rectangle at the origin. So this always
        ' returns the work area of the display holding 0,0, whatever display the form is on.
        rcWorkArea = Screen.GetWorkingArea(rcWorkArea)

        lScreenLeft = rcWorkArea.Left
        lScreenTop = rcWorkArea.Top
        lScreenWidth = rcWorkArea.Width
        lScreenHeight = rcWorkArea.Height
        Return True
    End Function

    Public Sub TB_ZoneFullScreen()
        TB_ZoneWidth = 0
        TB_ZoneHeight = 0
    End Sub

    Public Sub TB_Zone(ByVal frm As Form, Optional ByVal bUseClientArea As Boolean = False)
        With frm
            If bUseClientArea Then
                ' ClientRectangle.Left and Top are always 0. The zone therefore starts at the
                ' form's outer corner but takes the client size.
                TB_ZoneLeft = .ClientRectangle.Left + .Left
                TB_ZoneTop = .ClientRectangle.Top + .Top
                TB_ZoneWidth = .ClientRectangle.Width
                TB_ZoneHeight = .ClientRectangle.Height
            Else
                TB_ZoneLeft = .Left
                TB_ZoneTop = .Top
                TB_ZoneWidth = .Width
                TB_ZoneHeight = .Height
            End If
        End With
    End Sub

    Public Sub TB_FillFormInMDI(ByVal mdi As Form, ByVal frm As Form)
        ' 0,0 is the MDI client's origin, since the child's bounds are relative to it.
        frm.SetBounds(0, _
                        0, _
                        GetMDIScaleWidth(mdi), _
                         GetMDIScaleHeight(mdi))
    End Sub

    Public Sub TB_CenterFormInMDI(ByVal mdi As Form, ByVal frm As Form)

        Dim lNewLeft As Integer, lNewTop As Integer, lMDIWidth As Integer, lMDIHeight As Integer

        With frm
            If .WindowState = FormWindowState.Normal Then
                lMDIWidth = GetMDIScaleWidth(mdi)
                lMDIHeight = GetMDIScaleHeight(mdi)
                'if it's worth centering, then center it
                If lMDIWidth > 0 And lMDIHeight > 0 Then
                    ' A 1000x700 client with a 600x400 form gives 200,150. A form larger than the
                    ' client is shrunk to fit and pinned to that edge.
                    lNewLeft = (lMDIWidth - .Width) \ 2
                    lNewTop = (lMDIHeight - .Height) \ 2
                    'make sure it's good to be done (on screen, not bigger than screen, etc.)
                    If lNewLeft < 0 Then lNewLeft = 0
                    If lNewTop < 0 Then lNewTop = 0
                    If .Width > lMDIWidth Then
                        .Width = lMDIWidth
                        lNewLeft = 0
                    End If
                    If .Height > lMDIHeight Then
                        .Height = lMDIHeight
                        lNewTop = 0
                    End If
                    .SetBounds(lNewLeft, lNewTop, .Width, .Height)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' As with TB_CenterForm32, passing bAlreadyFull only checks: nothing is moved and the result
    ''' stays False.
    ''' </summary>
    Public Function TB_FillDesktop32(ByVal frm As Form, Optional ByRef bAlreadyFull As Object = Nothing) As Boolean
        'fills the desktop with the form passed in
        Dim lScreenTop As Integer
        Dim lScreenLeft As Integer
        Dim lScreenWidth As Integer
        Dim lScreenHeight As Integer

        Call TB_GetDesktopWorkArea(lScreenLeft, lScreenTop, lScreenWidth, lScreenHeight)

        With frm
            If (lScreenLeft <> .Left) Or (lScreenTop <> .Top) Or (lScreenWidth <> .Width) Or (lScreenHeight <> .Height) Then
                If IsNothing(bAlreadyFull) Then
                    ' The form is made Normal first so it shows at these bounds rather than
                    ' staying maximized or minimized.
                    If .WindowState <> FormWindowState.Normal Then .WindowState = FormWindowState.Normal
                    frm.SetBounds(lScreenLeft, lScreenTop, lScreenWidth, lScreenHeight)
                    Return True 'that's all we need to do for it to work
                End If
            Else
                'return flag, if pass, that it's already full screen
                If Not IsNothing(bAlreadyFull) Then bAlreadyFull = True
            End If
        End With
    End Function

    ''' <summary>
    ''' The position outputs are left untouched, and the result is False, unless a valid four-part
    ''' location is stored. The values are clamped onto the work area before being handed out.
    ''' </summary>
    Public Function TB_GetFormInformation(ByVal frm As Form, ByRef iState As Integer, ByRef lLeft As Integer, _
            ByRef lTop As Integer, ByRef lWidth As Integer, ByRef lHeight As Integer, Optional ByVal vntFormName As Object = Nothing, _
            Optional ByRef bFullScreen As Object = Nothing) As Boolean

        Dim lTempLeft As Integer
        Dim lTempTop As Integer
        Dim lTempWidth As Integer
        Dim lTempHeight As Integer
        Dim sKey As String
        Dim sTemp As String

        'Added fullscreen retrieve, see note below..
        If IsNothing(vntFormName) Then
            sKey = SetKeyForm(frm)
        Else
            sKey = SetKeyForm(frm, vntFormName)
        End If

        'grab the location
        sTemp = RegRead(sKey, mcsLocation, HKEYS.HKEY_CURRENT_USER)
        If sTemp <> "" Then
            ' The temporaries shield the caller's values from a partial parse.
            If ConvertLocationToIntegers(sTemp, lTempLeft, lTempTop, lTempWidth, lTempHeight) Then
                TB_MakeSureOnScreen(lTempLeft, lTempTop, lTempWidth, lTempHeight)
                lLeft = lTempLeft
                lTop = lTempTop
                lWidth = lTempWidth
                lHeight = lTempHeight
                TB_GetFormInformation = True
            End If
        End If

        'grab the state
        sTemp = RegRead(sKey, mcsState, HKEYS.HKEY_CURRENT_USER)
        If sTemp = "" Then
            iState = 0 'nothing in the registry, so just say it's normal
        Else
            iState = ConvertStateToInteger(sTemp)
            ' A stored Minimized becomes Normal so the restored window doesn't open minimized.
            ' Maximized (2) passes through.
            If iState = 1 Then iState = 0 'otherwise we get minimized
        End If

        'grab the fullscreen state
        If Not IsNothing(bFullScreen) Then
            ' Read only when the caller passes some object. Any non-Nothing value asks for it.
            bFullScreen = TB_SaveGetFullScreen(frm, sKey, False)
        End If

    End Function

    Public Function TB_SaveFormInformation(ByVal frm As Form, Optional ByVal vntFormName As Object = Nothing) As Boolean

        Dim sFormName As String
        Dim iState As Integer
        Dim sKey As String

        With frm
            sFormName = .Name
            ' This relies on FormWindowState being Normal=0, Minimized=1, Maximized=2, the
            ' integers the converters use.
            iState = .WindowState
        End With

        If IsNothing(vntFormName) Then
            sKey = SetKeyForm(frm)
        Else
            sKey = SetKeyForm(frm, vntFormName)
        End If

        'always save the state
        RegWrite(sKey, mcsState, ConvertStateToString(iState), HKEYS.HKEY_CURRENT_USER)
        'doesn't hurt to write location info.  Just might not be applied.
        'only actually set a window if the state = normal
        If iState = 0 Then RegWrite(sKey, mcsLocation, ConvertLocationToString(frm), HKEYS.HKEY_CURRENT_USER)

        'Always save whether it is full screen now.
        'logic is handled inside that function...
        Call TB_SaveGetFullScreen(frm, sKey, True)
        Return True
    End Function

    ''' <summary>
    ''' Full screen means width and height both equal the work area. Position is not compared.
    ''' </summary>
    Public Function TB_SaveGetFullScreen(ByVal frm As Form, ByVal sKey As String, ByVal bSave As Boolean) As Boolean
        Dim lScreenLeft As Integer
        Dim lScreenTop As Integer
        Dim lScreenWidth As Integer
        Dim lScreenHeight As Integer
        Dim sTemp As String

        Call TB_GetDesktopWorkArea(lScreenLeft, lScreenTop, lScreenWidth, lScreenHeight)

        If bSave Then
            'Do the logic inside the save function....
            'save off the fillDesktop info
            If (frm.Width = lScreenWidth) And (frm.Height = lScreenHeight) Then
                RegWrite(sKey, "FillDesktop", True, HKEYS.HKEY_CURRENT_USER)
            Else
                ' An empty value means not full screen. On read, empty falls through and returns
                ' False.
                RegWrite(sKey, "FillDesktop", "", HKEYS.HKEY_CURRENT_USER)
            End If
        Else
            sTemp = RegRead(sKey, "FillDesktop", HKEYS.HKEY_CURRENT_USER)
            ' CBool throws on any text other than a boolean or a number.
            If sTemp <> "" Then Return CBool(sTemp)
        End If
    End Function

    Public Sub TB_SaveScreenSize(ByVal frm As Form)
        Dim lX As Integer
        Dim lY As Integer
        Dim sKey As String

        ' Full bounds of the primary screen, not the work area. Always under the form's default
        ' key.
        lX = Screen.PrimaryScreen.Bounds.Width
        lY = Screen.PrimaryScreen.Bounds.Height

        sKey = SetKeyForm(frm)

        RegWrite(sKey, mcsScreenWidth, lX, HKEYS.HKEY_CURRENT_USER)
        RegWrite(sKey, mcsScreenHeight, lY, HKEYS.HKEY_CURRENT_USER)

    End Sub

    Public Function TB_GetScreenSize(ByVal frm As Form, ByRef lWidth As Integer, ByRef lHeight As Integer) As Boolean
        Dim bNothingFound As Boolean
        Dim sValue As String
        Dim sKey As String

        sKey = SetKeyForm(frm)

        sValue = RegRead(sKey, mcsScreenWidth, HKEYS.HKEY_CURRENT_USER)
        If sValue <> "" Then
            ' The registry text is converted implicitly, so a non-numeric value throws. One output
            ' can be set even when the other value is missing.
            lWidth = sValue
        Else
            bNothingFound = True
        End If

        sValue = RegRead(sKey, mcsScreenHeight, HKEYS.HKEY_CURRENT_USER)
        If sValue <> "" Then
            lHeight = sValue
        Else
            bNothingFound = True
        End If

        ' True only when both values were found.
        If Not bNothingFound Then Return True

    End Function

    Public Function ConvertStateToString(ByVal iState As Integer) As String
        Dim sState As String = ""

        Select Case iState
            Case 0
                sState = FormWindowState.Normal.ToString
            Case 1
                sState = FormWindowState.Minimized.ToString
            Case 2
                sState = FormWindowState.Maximized.ToString
        End Select
        ' Any value other than 0 to 2 gives an empty string.
        ConvertStateToString = sState
    End Function

    ''' <summary>
    ''' Unrecognised text, including empty, returns 0, which is Normal.
    ''' </summary>
    Private Function ConvertStateToInteger(ByVal sState As String) As Integer
        Select Case sState
            Case FormWindowState.Normal.ToString
                ConvertStateToInteger = 0
            Case FormWindowState.Minimized.ToString
                ConvertStateToInteger = 1
            Case FormWindowState.Maximized.ToString
                ConvertStateToInteger = 2
        End Select

    End Function

    ''' <summary>
    ''' Produces "left,top,width,height", for example "100,50,800,600". ConvertLocationToIntegers
    ''' expects that order.
    ''' </summary>
    Private Function ConvertLocationToString(ByVal frm As Form) As String

        With frm
            ConvertLocationToString = .Left & mcsComma
            ConvertLocationToString = ConvertLocationToString & .Top & mcsComma
            ConvertLocationToString = ConvertLocationToString & .Width & mcsComma
            ConvertLocationToString = ConvertLocationToString & .Height
        End With
    End Function

    Private Function ConvertLocationToIntegers(ByVal sTheString As String, _
        ByRef lLeft As Integer, ByRef lTop As Integer, ByRef lWidth As Integer, _
        ByRef lHeight As Integer) As Boolean
        Dim sTempArray() As String
        Dim iTopOfArray As Integer

        ' A non-numeric part raises a conversion error and jumps to L0, returning False. Fields
        ' assigned before the failure keep their new values.
        On Error GoTo L0
        sTempArray = Split(sTheString, ",")
        iTopOfArray = UBound(sTempArray)

        ' Fewer than four parts still fill the leading outputs but never return True.
        If iTopOfArray = 3 Then
            'something filled..try and convert it to valid info
            lLeft = sTempArray(0)
            lTop = sTempArray(1)
            lWidth = sTempArray(2)
            lHeight = sTempArray(3)
        ElseIf iTopOfArray = 2 Then
            lLeft = sTempArray(0)
            lTop = sTempArray(1)
            lWidth = sTempArray(2)
        ElseIf iTopOfArray = 1 Then
            lLeft = sTempArray(0)
            lTop = sTempArray(1)
        ElseIf iTopOfArray = 0 Then
            lLeft = sTempArray(0)
        End If

        ' "0,0,0,0" is rejected. So is "-1920,0,800,600", because the sum is -520.
        If iTopOfArray = 3 Then
            'how to decide if it's valid..if the sum of the lLeft + lTop + lWidth + lHeight = 0 then it's a waste
            'to set it to 0, 0, 0, 0 (saves the coder time from doing it in his loadsettings stuff
            If (lLeft + lTop + lWidth + lHeight) > 0 Then ConvertLocationToIntegers = True
        End If
L0:
    End Function

    ''' <summary>
    ''' The size is clamped before the position, so lScreenWidth - lW cannot go negative. The
    ''' position is kept within 0 to work width or height, and the work area's own left and top are
    ''' not added. Returns False if anything changed.
    ''' </summary>
    Public Function TB_MakeSureOnScreen(ByRef lL As Integer, ByRef lT As Integer, ByRef lW As Integer, _
            ByRef lH As Integer) As Boolean
        'this function will make sure that the window is no bigger than the screen can be, and
        'that it frame is at a visible place (left of form not offscreen contextwise)
        'this is usually used prior to setting the left, top, widht, height boundaries of a 
        'window/form using TB_GetFormInformation
        Dim lScreenTop, lScreenLeft, lScreenWidth, lScreenHeight As Integer
        TB_MakeSureOnScreen = True

        Call TB_GetDesktopWorkArea(lScreenLeft, lScreenTop, lScreenWidth, lScreenHeight)

        If lW > lScreenWidth Then
            lW = lScreenWidth
            TB_MakeSureOnScreen = False
        End If

        If lH > lScreenHeight Then
            lH = lScreenHeight
            TB_MakeSureOnScreen = False
        End If

        'Now check left (width) and top (height) positions
        If lL < 0 Then
            lL = 0
            TB_MakeSureOnScreen = False
        ElseIf (lL + lW) > lScreenWidth Then
            lL = lScreenWidth - lW
            TB_MakeSureOnScreen = False
        End If

        If lT < 0 Then
            lT = 0
            TB_MakeSureOnScreen = False
        ElseIf (lT + lH) > lScreenHeight Then
            lT = lScreenHeight - lH
            TB_MakeSureOnScreen = False
        End If

    End Function

    Public Sub TB_CalcWindowSizes()
    End Sub

    ''' <summary>
    ''' If either dimension is too big, all four values become the work area and the result is True.
    ''' Otherwise nothing changes and the result is False.
    ''' </summary>
    Public Function TB_WindowSizeOnWindow(ByRef l As Integer, ByRef t As Integer, _
            ByRef w As Integer, ByRef h As Integer) As Boolean
        'sizes the given window to account for screen & taskbar, and change in screen resolution
        'pass in the width and the height of a theoretical 640x480 window at the current screen

        Dim lNewLeft As Integer
        Dim lNewTop As Integer
        Dim lNewWidth As Integer
        Dim lNewHeight As Integer

        Call TB_GetDesktopWorkArea(lNewLeft, lNewTop, lNewWidth, lNewHeight)

        If w > lNewWidth Or h > lNewHeight Then
            l = lNewLeft
            t = lNewTop
            w = lNewWidth
            h = lNewHeight
            Return True
        End If

    End Function

    Public Function TB_WindowIsItAlreadyFullScreen(ByVal mdifrm As Form) As Boolean
        'checks to see if the given window is already working area.
        'if pass, the app knows it can stop handling location stuff

        Dim bTemp As Object

        ' A non-Nothing flag keeps TB_FillDesktop32 in check-only mode, so the form is never moved
        ' here.
        bTemp = False
        TB_FillDesktop32(mdifrm, bTemp)
        TB_WindowIsItAlreadyFullScreen = CBool(bTemp)
    End Function

    Public Sub TB_Dock(ByVal frm As Form, ByVal iWhere As eDock)
        'this will look up the sKey under the Company\Product\Form\[sLocation (dockleft, docktop...)]
        'This allows the coder who wants to completely reverse the location stuff to control the location, not the user.
        'Instead of having a sLocation for reading in form information, it will just always force the form to the particular
        'location.

        Dim BGLoc As New BGLocLocLoc
        Dim Key As String = String.Empty

        With BGLoc
            'Here's a good example of when enums actually have a use, instead of values + comments. Cuz now
            'you can pass in a eDock value.
            Select Case iWhere
                Case eDock.eLeft
                    Key = .sDockLeft
                Case eDock.eRight
                    Key = .sDockRight
                Case eDock.eBottom
                    Key = .sDockBottom
                Case eDock.eTop
                    Key = .sDockTop
                Case eDock.eFullScreen
                    Key = .sFullScreen
            End Select
            'now we know what to pass into Dock...
            If Not (Key = "") Then .Dock(frm, Key)
        End With
    End Sub

    ''' <summary>
    ''' Any failure returns False: no active child, no public method of that name, ambiguous
    ''' overloads, a method needing parameters, or an exception thrown inside it.
    ''' </summary>
    Public Function TB_InvokeMethodInActiveChild(ByVal mdi As Form, ByVal sMethodName As String) As Boolean
        'Must pass in an mditouchform. This will call a method in the childform.  Remember, must be named the same.
        Dim frm As Form

        Try
            frm = mdi.ActiveMdiChild
            ' Nothing as the argument list means the method must take no parameters.
            frm.GetType.GetMethod(sMethodName).Invoke(frm, Nothing)
            Return True
        Catch
        End Try
    End Function

    Private Function GetMDIScaleHeight(ByVal mdi As Form) As Integer
        Dim vControl As Control
        Dim iHeight As Integer

        'subtract 4 to account for 3d look in MDI forms
        With mdi
            iHeight = .ClientSize.Height
            For Each vControl In mdi.Controls
                With vControl
                    ' Only controls whose container control is the MDI form itself are counted.
                    If .GetContainerControl Is mdi Then
                        If .Dock = DockStyle.Top Or .Dock = DockStyle.Bottom Then
                            ' A 700 client height with a 30 top bar and a 22 bottom bar gives
                            ' 700-30-22-4=644.
                            iHeight = iHeight - .Size.Height
                        End If
                    End If
                End With
            Next
        End With
        GetMDIScaleHeight = iHeight - mciFudge
    End Function

    Private Function GetMDIScaleWidth(ByVal mdi As Form) As Integer
        Dim vControl As Control
        Dim iWidth As Integer

        'subtract 4 to account for 3d look in MDI forms
        With mdi
            iWidth = .ClientSize.Width
            For Each vControl In mdi.Controls
                With vControl
                    If .GetContainerControl Is mdi Then
                        If .Dock = DockStyle.Left Or .Dock = DockStyle.Right Then
                            iWidth = iWidth - .Size.Width
                        End If
                    End If
                End With
            Next
        End With
        GetMDIScaleWidth = iWidth - mciFudge

    End Function

End Module
