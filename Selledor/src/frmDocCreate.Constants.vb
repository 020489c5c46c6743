''' <summary>
''' The tag names and values CreateDocument uses, with the plain values DocLayoutPane uses for
''' the same tags; those DocLayoutPane lacks get plain names of their own.
''' </summary>
Partial Public Class frmDocCreate
    Private Const REGSYS_DOCTYPE = "DocLayout", REGSYS_DOCTYPESELLEDOR = "A", REGSYS_GRACE = "Grace", REGSYS_DOCTITLE = "CPTitle",
        REGSYS_SUBTITLE = "CPSubtitle", REGSYS_COVERPAGE = "CPODate", REGSYS_ORIENTATION = "Orient", REGSYS_ORGANIZATION = "Selledor-Hier",
        REGSYS_HIDESLIDE = "HideSlide", REGSYS_HIDENOTE = "HideNote", REGSYS_HIDECAPTURE = "HideCapture", REGSYS_PRESENTERONLY = "Presenter_Only",
        REGSYS_PARTICIPANTONLY = "Participant_Only", REGSYS_PRODUCERONLY = "Producer_Only", REGSYS_PRESENTERTIME = "Presenter_Time",
        REGSYS_IMGQUALITY = "Quality", REGSYS_IMGTYPE = "Format", REGSYS_LAYOUTDEFAULT = "Layout-Default",
        REGSYS_SELECTIVE = "Layout-Selective_", REGSYS_TEMPLATEP = "Layout-Default-15-x300", REGSYS_TEMPLATEL = "Layout-Default-24-x300",
        REGSYS_ERROR = "Documentation Style", REGSYS_SYSERRORPREFIX = "Error: ", REG_ImageQuality = "Img-Quality", PSC = " : ",
        COMMA = ",", FExtJPG = "JPG", FExtPNG = "PNG", FExtTIF = "TIF", ImgJPG = "-", ImgPNG = "-", ImgTIF = "-"
End Class
