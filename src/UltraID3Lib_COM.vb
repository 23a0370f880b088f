#Region "ID3v2"

#Region "Text Frames"

#End Region

#Region "URL Frames"

#End Region

#Region "Comment Frames"

#End Region

#Region "Picture Frame"

#End Region

#End Region
