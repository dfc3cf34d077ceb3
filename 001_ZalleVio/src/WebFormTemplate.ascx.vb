''' <summary>
''' The frame that six administration pages place at their top (WebFormTemplate1). The pages set
''' nothing on it; its markup carries the banner.
''' </summary>
Public Class WebFormTemplate
    Inherits System.Web.UI.UserControl

End Class
