namespace GEM_XGem300Pro
{
    enum _eLoadPortTransferState
    {
        /*******************************************************************************
        Does not support Transfer status value 255
        Use '-1' instead of '255' because C# does not support uchar type 
        *******************************************************************************/
        LoadPortTransfer_NoState = -1,

        /*******************************************************************************
        Instruct the front-end equipment to immediately stop FOUP transfer(0) only to  
        restore after manual intervention
        *******************************************************************************/
        LoadPortTransfer_OutOfService = 0,
        /*******************************************************************************
        Instruct the front-end equipment to stop additional FOUP transfer(1) only to 
        restore after FOUP transfer is completed
        *******************************************************************************/
        LoadPortTransfer_TransferBlocked = 1,
        /*******************************************************************************
        Instruct the front-end equipment to stop additional FOUP transfer(2) only to 
        restore after additional FOUP is completed
        *******************************************************************************/
        LoadPortTransfer_ReadyToLoad = 2,
        /*******************************************************************************
        Instruct the front-end equipment to enable FOUP removal(3) only to restore after 
        CarrierRemoveCompleted is received
        *******************************************************************************/
        LoadPortTransfer_ReadyToUnload = 3,
        /*******************************************************************************
        Instruct the front-end equipment to request transfer of an enabled FOUP(4) only 
        to restore after TransferComplete is received
        *******************************************************************************/
        LoadPortTransfer_TransferReady = 4,
        /*******************************************************************************
        Indicate that transfer capability has been returned by LinkTest Process(100)
        *******************************************************************************/
        LoadPortTransfer_InService = 100
    }
}
