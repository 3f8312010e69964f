Namespace My.Resources

    ''' <summary>
    ''' The images of My Project\Resources.resx, one property each.
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("QuickTransMobile.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _case() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("case"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _new() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("new"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _next() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bold() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bold"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property boldL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("boldL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property boldL_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("boldL_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bold_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bold_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property caseL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("caseL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property caseL_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("caseL_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property case_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("case_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copy() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copy"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property copyL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("copyL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cut() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cut"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cutL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cutL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property file() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("file"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fileL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fileL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folder() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folder"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property folderL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("folderL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property newL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("newL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nextL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nextL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nextL_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nextL_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property next_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("next_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property open() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("open"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property openL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("openL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property paste() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("paste"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pasteL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pasteL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prev() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prev"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prevL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prevL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prevL_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prevL_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property prev_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("prev_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replace() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replace"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replaceL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replaceL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replaceL_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replaceL_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replace_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replace_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replaceall() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replaceall"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replaceallL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replaceallL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replaceallL_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replaceallL_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replaceall_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replaceall_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property save() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("save"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("saveL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property trans() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("trans"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property transL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("transL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property word() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("word"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wordL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wordL"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wordL_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wordL_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property word_p() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("word_p"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
