''' <summary>
''' The constants frmDocCreate.5 names, with the plain values its twin DocLayoutPane uses; those
''' without a twin get plain names of their own.
''' </summary>
Partial Public Class frmDocCreate
    Private Const REGSYS_DOCTYPE = "DocLayout", REGSYS_DOCTYPEGEORGE = "A", REGSYS_GRACE = "Grace", REGSYS_DOCTITLE = "CPTitle",
        REGSYS_SUBTITLE = "CPSubtitle", REGSYS_CONTRIBUTOR = "CPODate", REGSYS_ORIENTATION = "Orient", REGSYS_LANGUAGE = "Selledor-Hier",
        REGSYS_ORGANIZATION = "HideSlide", REGSYS_ADDR = "HideNote", REGSYS_TEL = "HideCapture", REGSYS_MARKERS = "Presenter_Only",
        REGSYS_DATES = "Participant_Only", REGSYS_LAYOUTS = "Producer_Only", REGSYS_RESPONSIBLEFOR = "Presenter_Time",
        REGSYS_IMGQUALITY = "Quality", REGSYS_IMGTYPE = "Format", REGSYS_CHAPTERS = "Layout-Default", REGSYS_MODIFICATION = "Layout-Default",
        REGSYS_SELECTIVE = "Layout-Selective_", REGSYS_TEMPLATEP = "Layout-Default-15-x300", REGSYS_TEMPLATEL = "Layout-Default-24-x300",
        REGSYS_ERROR = "Documentation Style", REGSYS_SYSERRORPREFIX = "Error: ", REG_ImageQuality = "Img-Quality", PSC = " : ",
        CHART_COMMA = ",", FExtJPG = "JPG", FExtPNG = "PNG", FExtTIF = "TIF", ImgJPG = "-", ImgPNG = "-", ImgTIF = "-"
End Class
