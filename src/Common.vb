' Holds shared, writable module-level settings: a debug flag and the request timing values.
Imports Newtonsoft.Json.Linq
Imports System


Public Module Common
    Public In_Debug As Boolean = False

    '時效設定
    Public intReqContinueTimeout As Int32 = 350 '呼叫連續請求時間間隔(小於建議秒數，主機沒時間處理會報錯)
    ''' <summary>
    ''' Evaluates to 300000, which is 300 seconds.
    ''' </summary>
    Public intReqTimeout As Int32 = 30 * 10000        '呼叫等待時間(等候主機運算回應選單，毫秒)
    Public intReqReadWriteTimeout As Int32 = 1000 * 100  '呼叫等待時間(上傳資料，毫秒)
End Module
