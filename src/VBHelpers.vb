Imports LMHypKernelWrp10

''' <summary>
''' Helpers that the dialogs and the object managers share: the kernel's licence and dialog font,
''' and the fitting of a picture into a box.
''' </summary>
Public Module VBHelpers

    Public Function GetLicence(ByVal kernel As CLMKernel) As LMHypAppWRP10.CLMLicence
        Dim licence As LMHypAppWRP10.CLMLicence = Nothing
        kernel.GetLicence(licence)
        Return licence
    End Function

    ''' <summary>
    ''' Gives every control, nested ones included, the kernel's dialog font. The designers set each
    ''' control's Font to Nothing for this.
    ''' </summary>
    Public Sub LMInitControls(ByVal controls As Control.ControlCollection, ByVal kernel As CLMKernel)
        Dim dialogFont As Font = Nothing
        kernel.GetDialogFont(dialogFont)
        For Each ctrl As Control In controls
            ctrl.Font = dialogFont
            LMInitControls(ctrl.Controls, kernel)
        Next
    End Sub

    ''' <summary>
    ''' Fits a w x h picture into a wi x hi box, keeping its proportions, centred: x, y, wf and hf
    ''' get the fitted rectangle. 200 x 100 into 100 x 100 gives 0, 25, 100, 50.
    ''' </summary>
    Public Sub GetBestFitRect(ByVal w As Integer, ByVal h As Integer, ByVal wi As Integer, ByVal hi As Integer, ByRef x As Integer, ByRef y As Integer, ByRef wf As Integer, ByRef hf As Integer)
        Dim scale As Double = Math.Min(wi / w, hi / h)
        wf = CInt(w * scale)
        hf = CInt(h * scale)
        x = (wi - wf) \ 2
        y = (hi - hf) \ 2
    End Sub
End Module
