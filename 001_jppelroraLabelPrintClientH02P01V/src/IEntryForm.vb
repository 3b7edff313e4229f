Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' Implemented by entry screens so callers can read the entered data and build the
''' freight-calculation parameters from it.
''' </summary>
Friend Interface IEntryForm
    ''' <summary>
    ''' 入力画面からデータを取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetFormData() As T070DpcPlnTrxHer.T070DpcPlnTrxData

    ''' <summary>
    ''' 運賃計算用パラメータオブジェクトを取得
    ''' </summary>
    ''' <param name="data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function CreateUnchinParameter(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As IUnchinParameter

End Interface
