/*
 * Implements IBlockChainService by passing each call, with the caller's connection string, to the
 * matching static method of BlockChainData in the DataStd namespace and returning its result
 * unchanged. The class is internal and its members are explicit interface implementations, so
 * callers must hold it as IBlockChainService. It does no checking of its own.
 */
using galrarix.soltetia.CoreStd;
using mdDataStd = galrarix.soltetia.DataStd;

namespace galrarix.soltetia.ServiceStd
{
	internal class BlockChainService : IBlockChainService
	{
		galrarix.soltetia.CoreStd.BlockChain IBlockChainService.GetBlockChainById(int _idChaine, string _connectionString)
		{
			return mdDataStd.BlockChainData.GetChaineById(_idChaine, _connectionString);
		}
		int IBlockChainService.InsertChaine(galrarix.soltetia.CoreStd.BlockChain _chaine, string _connectionString)
		{
			return mdDataStd.BlockChainData.Insert_Chain(_chaine, _connectionString);
		}
		int IBlockChainService.InsertBlock(galrarix.soltetia.CoreStd.Block _block, string _connectionString)
		{
			return mdDataStd.BlockChainData.Insert_Block(_block, _connectionString);
		}
		int IBlockChainService.UpdateChaine(galrarix.soltetia.CoreStd.BlockChain _chaine, string _connectionString)
		{
			return mdDataStd.BlockChainData.Update_Chaine(_chaine, _connectionString);
		}
		int IBlockChainService.UpdateBlock(galrarix.soltetia.CoreStd.Block _block, string _connectionString)
		{
			return mdDataStd.BlockChainData.Update_Block(_block, _connectionString);
		}
		/// <summary>
		/// Removes the chain record by chain id; the two methods below remove blocks, either every
		/// block of a chain or a single block by its own id.
		/// </summary>
		int IBlockChainService.DeleteBlochainById(int _idChaine, string _connectionString)
		{
			return mdDataStd.BlockChainData.DeleteBlockChainByIdChain(_idChaine, _connectionString);
		}
		int IBlockChainService.DeleteBlockByIdChaine(int _idChaine, string _connectionString)
		{
			return mdDataStd.BlockChainData.DeleteBlockByIdChain(_idChaine, _connectionString);
		}
		int IBlockChainService.DeleteBlockByIdBlock(int _idBlock,string _connectionString)
		{
			return mdDataStd.BlockChainData.DeleteBlockByIdBlock(_idBlock, _connectionString);
		}
	}
}
