''' <summary>
''' Holds the Alipay partner ID, key and seller account, which the shared constructor loads once
''' from the first row of wn_pz, plus fixed charset, signing and transport settings. Shared
''' properties expose these values, and the partner, key and seller can be overwritten through their
''' setters. The instance methods build the return and notify callback URLs from the current HTTP
''' request, so they need a Config instance and must run inside a request.
''' </summary>
Friend Class Config

    ''' <summary>
    ''' The empty defaults are replaced by the shared constructor before any shared member can be
    ''' read.
    ''' </summary>
    Private Shared m_partner As String = ""
    Private Shared m_key As String = ""
    Private Shared m_seller_email As String = ""
    Private Shared m_return_url As String = ""
    Private Shared m_notify_url As String = ""
    Private Shared m_input_charset As String = ""
    Private Shared m_sign_type As String = ""
    Private Shared m_transport As String = ""
    ''' <summary>
    ''' Used only by the two URL methods; its url() result is placed between the host and the page
    ''' path.
    ''' </summary>
    Private ubb As New functionubb


    '合作身份者ID，以2088开头由16位纯数字组成的字符串
    Public Shared Property Partner() As String
        Get
            Return m_partner
        End Get
        Set(ByVal Value As String)
            ' The field is shared, so a new value applies to every caller in the application, not
            ' just this instance.
            m_partner = Value
        End Set
    End Property

    '安全检验码，以数字和字母组成的32位字符
    Public Shared Property Key() As String
        Get
            Return m_key
        End Get
        Set(ByVal Value As String)
            m_key = Value
        End Set
    End Property

    '签约支付宝账号或卖家支付宝帐户 
    Public Shared Property Seller_email() As String
        Get
            Return m_seller_email
        End Get
        Set(ByVal Value As String)
            m_seller_email = Value
        End Set
    End Property



    '页面跳转同步通知页面路径
    Public Function Return_url() As String
        If (System.Web.HttpContext.Current.Request.Url.ToString).Contains("user_redBchongzhi") = "True" Then
            Return "http://" + System.Web.HttpContext.Current.Request.Url.Authority + ubb.url() + "user/return_url.aspx"
        Else
            Return "http://" + System.Web.HttpContext.Current.Request.Url.Authority + ubb.url() + "Platform_zhifubao/return_url.aspx"
        End If
    End Function

    '服务器异步通知页面路径
    Public Function Notify_url() As String
        ' Uses the same URL test as Return_url, but points to the notify page.
        If (System.Web.HttpContext.Current.Request.Url.ToString).Contains("user_redBchongzhi") = "True" Then
            Return "http://" + System.Web.HttpContext.Current.Request.Url.Authority + ubb.url() + "user/notify_url.aspx"
        Else
            Return "http://" + System.Web.HttpContext.Current.Request.Url.Authority + ubb.url() + "Platform_zhifubao/notify_url.aspx"
        End If
        '这里没办法获取到notify_url.aspx文件，变通方法，重写
    End Function

    '网站语言编码，如utf-8、gb2312、gbk三者必选其一(可以改成自己要用的语言) 
    Public Shared ReadOnly Property Input_charset() As String
        Get
            Return m_input_charset
        End Get
    End Property

    '签名方式
    Public Shared ReadOnly Property Sign_type() As String
        Get
            Return m_sign_type
        End Get
    End Property

    '访问模式，固定为https（http是为早期版本遗留）
    Public Shared ReadOnly Property Transport() As String
        Get
            Return m_transport
        End Get
    End Property

    '初始化构造函数
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Runs once, before the first use of a shared member. If wn_pz has no rows, Rows(0) throws,
    ''' and every later use of the class fails with TypeInitializationException.
    ''' </summary>
    Shared Sub New()
        Dim dt As DataTable
        Dim conn As New functionubb
        dt = conn.tables("select pz_tb_name,pz_tb_mima,pz_tb_id from wn_pz")
        ' Only row 0 is read, and each column value is passed through conn.fnbb before it is
        ' stored.
        m_partner = conn.fnbb(dt.Rows(0).Item("pz_tb_id"))
        m_key = conn.fnbb(dt.Rows(0).Item("pz_tb_mima"))
        m_seller_email = conn.fnbb(dt.Rows(0).Item("pz_tb_name"))
        ' These are fixed in code rather than read from the database, and their properties have no
        ' setters.
        m_input_charset = "utf-8"
        m_sign_type = "MD5"
        m_transport = "http"
    End Sub

End Class
