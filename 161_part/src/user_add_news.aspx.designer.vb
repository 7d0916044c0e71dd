Partial Public Class user_user_add_news

    '''<summary>
    '''add_new_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_new_tw 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_tw As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''add_new_imageurl 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_imageurl As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''add_new_image 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_image As Global.System.Web.UI.WebControls.FileUpload

    '''<summary>
    '''add_new_catgory 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_catgory As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_new_bt 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_bt As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_js 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_js As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''add_new_jspage 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_jspage As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''add_new_pl 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_pl As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''add_new_keywords 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_keywords As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_description 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_description As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''news_annex_string 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents news_annex_string As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''add_new_nr 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_nr As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_browse 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_browse As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_browse_jifen 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_browse_jifen As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_browse_lei 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_browse_lei As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''add_new_captcha 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_captcha As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''add_new_ok 控件。
    '''</summary>
    '''<remarks>
    '''自动生成的字段。
    '''若要进行修改，请将字段声明从设计器文件移到代码隐藏文件。
    '''</remarks>
    Protected WithEvents add_new_ok As Global.System.Web.UI.WebControls.Button

End Class
