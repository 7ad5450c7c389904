/*
 * Declares storage operations for block chains and their blocks, each taking the connection string
 * to use; blocks can be deleted singly by block id or through a chain id.
 */
namespace galrarix.soltetia.ServiceStd
{
    public interface IBlockChainService
    {

        CoreStd.BlockChain GetBlockChainById(int _idChain, string connectionString);
        int InsertChaine(CoreStd.BlockChain _chaine, string connectionString);
        int InsertBlock(CoreStd.Block _block, string connectionString);
        int UpdateChaine(CoreStd.BlockChain _chaine, string connectionString);
        int UpdateBlock(CoreStd.Block _block, string connectionString);
        int DeleteBlochainById(int _idChaine, string connectionString);
        int DeleteBlockByIdChaine(int _idChaine, string connectionString);
        int DeleteBlockByIdBlock(int _idBlock, string connectionString);

    }
}
