/*
 * Keeps an in-memory chain of Block objects in which each new block is given the hash of the block
 * before it, and checks that chain for consistency. The expected order is: build the first block
 * with CreateGenesisBlock and add it with AddBlockToChaine; then, for each later entry, call
 * CreateBlock and add its result, because CreateBlock neither appends the block nor works on an
 * empty chain. The file also holds a filter whose zero fields mean no restriction, a type helper
 * with cached labels, and id-lookup lists for chain types and blocks.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics;
using System.Runtime;
using System.Runtime.CompilerServices;
using System.Security.Permissions;
using System.Security.Principal;
using System.Security.AccessControl;
using System.IO.Ports;

using System.Windows;
using System.Windows.Interop;
using System.Windows.Ink;
using System.Windows.Controls;
using System.Windows.Annotations;
using System.Windows.Annotations.Storage;

using MySql.Data;
using MySql.Data.MySqlClient;

using System.Net.Sockets;
using System.Net.Security;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;


using PdfSharp;
using PdfSharp.Drawing;
using PdfSharp.Pdf;

namespace galrarix.soltetia.CoreStd
{
public class BlockChain
{
	#region Datamembers

	public int IdChaine{ get; set; }
	public string Libelle { get; set;  }
	public int IdExerciceComptable { get; set; }
	public short TypeChaine { get; set; }
	public int Difficulty { get; set; }

	/// <summary>
	/// Block order is list order: GetLatestBlock takes the last item and CreateBlock numbers from
	/// Count, so blocks must be appended in sequence.
	/// </summary>
	public List<Block> LstBlock { get; set; }

	#endregion Datamembers

	#region Constructeur
	public BlockChain()
	{
		InitializeChain();
	}

	/// <summary>
	/// Replaces the list with an empty one and discards any blocks already held.
	/// </summary>
	public void InitializeChain()
	{
		LstBlock = new List<Block>();
	}

	public void AddBlockToChaine(Block _block)
	{
		// Recreates the list if it was set to null through the public property, so adding a block
		// never hits a null list.
		if(LstBlock == null)
		{
			LstBlock = new List<Block>();
		} // END -- if(LstBlock == null)
		LstBlock.Add(_block);
	}

	/// <summary>
	/// On crée le bloc
	/// </summary>
	/// <param name="_date"></param>
	/// <param name="_data"></param>
	/// <returns></returns>
	public Block CreateBlock(DateTime _date, string _data)
	{
		// Returns null when the chain is empty, so the genesis block must already be added.
		// Otherwise the new block gets the last block's Hash and is numbered Count + 1; with two
		// blocks held, the new one gets OrdreBlock 3. The block is not added here: pass it to
		// AddBlockToChaine, or the next CreateBlock will link to the same predecessor and reuse
		// the same number.
		Block _latestBlock = this.GetLatestBlock();
		if (_latestBlock != null)
		{
			Block _newblock = new Block(this.IdChaine, _date, _latestBlock.Hash, _data);
			_newblock.OrdreBlock = this.LstBlock.Count + 1;
			return _newblock;
		}
		else
			return null;
	}

	public Block CreateGenesisBlock()
	{
		// The first block has no predecessor, so an empty string is passed where later blocks get
		// the previous hash. Its OrdreBlock is not set here.
		return new Block(this.IdChaine, DateTime.Now, string.Empty, "{bloc n° 1 : Initialisation de la chaine de liaison}");
	}


	/// <summary>
	/// On revoit le bloc en fin de chaîne
	/// </summary>
	/// <returns></returns>
	public Block GetLatestBlock()
	{
		// Reading the latest block also replaces a null list with an empty one, a side effect of
		// this getter.
		if(this.LstBlock == null)
		{
			this.LstBlock = new List<Block>();
		} // END -- if(this.LstBlock == null)
		if (this.LstBlock.Count > 0)
		{
			return this.LstBlock[(this.LstBlock.Count-1)];
		}
		else
			return null;
	}
	#endregion Constructeur

	/// <summary>
	/// On maintient l'intégrité de la chaîne
	/// </summary>
	/// <returns></returns>
	public bool IsValid()
	{
		// A null list is invalid. An empty or single-block list passes, because the loop starts at
		// index 1 and the first block's own hash is never recomputed.
		if (LstBlock != null)
		{
			for (int i = 1; i < LstBlock.Count; i++)
			{
				Block currentBlock = LstBlock[i];
				Block previousBlock = LstBlock[i - 1];

				// A block whose content changed after its hash was stored fails here, and a broken
				// link fails on the next test. The first failure returns false without checking
				// the remaining blocks.
				if (currentBlock.Hash != currentBlock.CalculateHash())
				{
                    return false;
				}
				if(currentBlock.PreviousHash != previousBlock.Hash)
				{
					return false;
				}
			}
		} // END -- if(LstBlock != null)
		else
		{
			return false;
		}

		return true;
	}
}

public class BlockChainFiltre
{
	#region DataMembers
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private int m_IdChaine;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private int m_IdExerceComptable;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_TypeChaine;
	#endregion DataMembers

	public BlockChainFiltre()
	{
		m_IdChaine = 0;
		m_IdExerceComptable = 0; 
		m_TypeChaine = 0;
	}

	public int IdChaine
	{
		get
		{
			return m_IdChaine;
		}
		set
		{
			m_IdChaine = value;
		}
	}


	public int IdExerceComptable
	{
		get
		{
			return m_IdExerceComptable;
		}
		set
		{
			m_IdExerceComptable = value;
		}
	}


	public short TypeChaine
	{
		get
		{
			return m_TypeChaine;
		}
		set
		{
			m_TypeChaine = value;
		}
	}

	/// <summary>
	/// True when any of the three criteria is positive. A zero or negative value means that
	/// criterion is not applied.
	/// </summary>
	public bool HasRestriction()
	{
		return HasRestrictionByIdChaine() || HasRestrictionByIdExerciceComptable() || HasRestrictionByTypeChaine();
	}

	public bool HasRestrictionByIdChaine()
	{
		return m_IdChaine > 0;
	}

	public bool HasRestrictionByIdExerciceComptable()
	{
		return m_IdExerceComptable > 0;
	}

	public bool HasRestrictionByTypeChaine()
	{
		return m_TypeChaine > 0;
	}
}


public class BlockChainType
{
	// Fields
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private short m_IdType;
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string m_Libelle;

 	// Properties
	public short IdType
	{
		get
		{
			return m_IdType;
		}
		set
		{
			m_IdType = value;
		}
	}

	public string Libelle
	{
		get
		{
			return m_Libelle;
		}
		set
		{
			m_Libelle = value;
		}
	}
} // END Class BlockChainType

public sealed class BlockChainTypeEnumTools
{
	#region Variables
	private static BlockChainTypeList m_BlockChainTypes;
	#endregion

	#region Constructor
	private BlockChainTypeEnumTools()
	{
		
	}
	#endregion

	/// <summary>
	/// Only SuiviFacture and SuiviReglement have labels; Inconnue and any other value give an empty
	/// string.
	/// </summary>
	public static string GetLibelle(BlockChainTypeEnum value)
	{
		switch (value)
		{
			case BlockChainTypeEnum.SuiviFacture:
				return "Suivi Factures";				
			case BlockChainTypeEnum.SuiviReglement:
				return "Suivi Règlement";
		}

		return string.Empty;
	}

	/// <summary>
	/// Null, or a short that is not a declared member, falls back to Inconnue.
	/// </summary>
	public static BlockChainTypeEnum GetValue(short? value)
	{
		if (value != null)
		{
			if (Enum.IsDefined(typeof(BlockChainTypeEnum), value.Value))
			{
				return (BlockChainTypeEnum) Enum.ToObject(typeof(BlockChainTypeEnum), value.Value);
			}
		}

		return (BlockChainTypeEnum) Enum.ToObject(typeof(BlockChainTypeEnum), BlockChainTypeEnum.Inconnue);
	}

	


	#region PrivateStaticFunction
	private static BlockChainType CreateBlockChainType(BlockChainTypeEnum IdType)
	{
		BlockChainType _blockChainType = new BlockChainType();
		_blockChainType.IdType = (short)IdType;
		_blockChainType.Libelle = BlockChainTypeEnumTools.GetLibelle(IdType);

		return _blockChainType;
	}
	#endregion

	#region PublicStaticFunction
	
    /// <summary>
    /// Built on the first call and shared after that. It lists the two labelled types and leaves
    /// out Inconnue.
    /// </summary>
    public static BlockChainTypeList GetBlockChainTypes()
    {
        if (m_BlockChainTypes == null)
        {
            m_BlockChainTypes = new BlockChainTypeList();

			m_BlockChainTypes.Add(CreateBlockChainType(BlockChainTypeEnum.SuiviFacture));
			m_BlockChainTypes.Add(CreateBlockChainType(BlockChainTypeEnum.SuiviReglement));

        }
        return m_BlockChainTypes;
    }

	#endregion
} // End  BlockChainTypeEnumTools

public class BlockChainTypeList : List<BlockChainType>
{
	// Constructors
	public BlockChainTypeList() : base()
	{}
	
	public BlockChainTypeList(IEnumerable<BlockChainType> collection) : base(collection)
	{}
	
	
	// Methods
	public BlockChainType GetById(short id)
	{
		return this.Find(it => it.IdType == id);
	}
}

public class BlockList : List<Block>
{
	// Constructors
	public BlockList() : base()
	{}
	
	public BlockList(IEnumerable<Block> collection) : base(collection)
	{}
	
	
	// Methods
	public Block GetById(int id)
	{
		return this.Find(it => it.IdBlock == id);
	}
}
}
