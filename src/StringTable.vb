''' <summary>
''' Holds the program's interface text for each supported language as a jagged array, where the
''' outer index picks a language and a StringIDs value picks a string within that row.
''' </summary>
Public Class StringTable

    Public Enum StringIDs
        ''' <summary>
        ''' Each value indexes into a row of Languages; ID_Language is the language name itself.
        ''' </summary>
        ID_Language = 0
        ID_Summary
        ID_Step1
        ID_Step2
        ID_Step3
        ID_Donate
        ID_DonateWord
    End Enum

    ''' <summary>
    ''' Every row must list its strings in StringIDs order, with one entry per enum member (seven
    ''' here), so adding an ID means adding a string to each row.
    ''' </summary>
    Public Shared Languages As String()() = _
    {New String() {"English", _
        "This program shrinks your photos to reduce the photo sharing upload time.", _
        "Step 1. Select target:", _
        "Step 2. Drag-and-drop .JPG files/folders here.", _
        "Step 3. Upload the .RESIZED.JPG files to your photo share service.", _
        "Please donate to support Renterio.", _
        "donate" _
         }, _
    New String() {"中文(简)", _
        "此软片缩小相片以加快共享相片上传速度.", _
        "第一步. 选择目标:", _
        "第二步. 拖拽.JPG相片文件或文件夹到此.", _
        "第三步. 上传缩小的.RESIZED.JPG图形档案到您的相片共享网站.", _
        "请乐捐支持Renterio.", _
        "乐捐" _
    }, _
    New String() {"中文(繁)", _
        "此軟片縮小相片以加快共享相片上傳速度.", _
        "第一步. 選擇目標:", _
        "第二步. 拖拽.JPG相片檔案或資料夾到此.", _
        "第三步. 上傳縮小的.RESIZED.JPG圖形檔案到您的相片共享網站.", _
        "請樂捐支持Renterio.", _
        "樂捐" _
    }}

End Class
