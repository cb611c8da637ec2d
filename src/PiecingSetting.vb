''' <summary>
''' Settings read by PPT.CreatePiecing. RowImageCount must be above zero. PiecingType 1 with two or
''' fewer columns is switched to 0 on this object itself. Each file gets at least one sheet even
''' when PiecingMaxCount is below one.
''' </summary>
<Serializable()>
Public Class PiecingSetting

    ''' <summary>
    ''' 获取或设置要搜索的ppt文件所在的文件夹
    ''' </summary>
    Public Property FileFolder As String = ""

    ''' <summary>
    ''' 获取或设置拼图保存的文件夹
    ''' </summary>
    Public Property SaveFolder As String = ""

    ''' <summary>
    ''' 获取或设置拼图生成的文件切名称，其中，可包含格式字符，如果没有匹配到特殊的格式字符，那么这项字符按普通的文件名处理
    '''
    ''' 可用格式有：
    ''' 
    ''' %名称%：此格式将被替换成pptx/ppt文件的名称
    ''' </summary>
    Public Property FileName As String = "%名称%"


    ''' <summary>
    ''' 获取或设置拼图允许的最大宽度
    ''' </summary>
    Public Property PiecingMaxWidth As Integer = 1000

    ''' <summary>
    ''' 获取或设置拼图允许的最大高度
    ''' </summary>
    Public Property PiecingMaxHeight As Integer = 2000

    ''' <summary>
    ''' 获取或设置一个文件里输出的拼图个数。当为1时，则每个ppt生成一个拼图，留空位时，下一页的图会继续在下一个拼图里
    ''' </summary>
    Public Property PiecingMaxCount As Integer = 1


    ''' <summary>
    ''' 获取或设置拼图背景色
    ''' </summary>
    Public Property PiecingBackColor As Color = Color.White

    ''' <summary>
    ''' 获取或设置拼图的类型：0-交叉型（一页X，下一页Y；三行的模式（即一行两个）不能交叉，只能往下继续），1-第一页大图2x2，2-第一页大图1x1
    ''' </summary>
    Public Property PiecingType As Integer = 0


    ''' <summary>
    ''' 获取或设置图片与拼图的间距
    ''' </summary>
    Public Property PiecingMargins As Integer = 4

    ''' <summary>
    ''' 图片左右间距
    ''' </summary>
    Public Property ImageColumnSpacing As Integer = 4

    ''' <summary>
    ''' 图片上下间距（第2+行）
    ''' </summary>
    Public Property ImageRowSpacing As Integer = 4

    ''' <summary>
    ''' 获取或设置图片边框
    ''' </summary>
    Public Property ImageFrameWidth As Integer = 2

    ''' <summary>
    ''' 获取或设置图片边框色
    ''' </summary>
    Public Property ImageFrameColor As Color = Color.Black

    ''' <summary>
    ''' 获取或设置图片每行几个
    ''' </summary>
    Public Property RowImageCount As Integer = 6

    ''' <summary>
    ''' 获取或设置是否启用补全
    ''' </summary>
    Public Property RepairBlank As Boolean = True
    ''' <summary>
    ''' When False, hidden slides are skipped and take no slot.
    ''' </summary>
    Public Property DisplayHide As Boolean = True

    ''' <summary>
    ''' 获取或设置占位图片文件，如果为空，则用背景色（看下一个属性）
    ''' </summary>
    Public Property BlankImage As String = ""

    ''' <summary>
    ''' 获取或设置缺失图片用什么颜色补（如果未设置占位图片）
    ''' </summary>
    Public Property BlankColor As Color = Color.White

End Class
