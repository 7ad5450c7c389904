/*
 * Holds one block of a hash chain. Its Hash is a Base64 SHA-256 digest over TimeStamp,
 * PreviousHash and Data, so each block links back to its predecessor through PreviousHash.
 */
using System;
using System.Text;

namespace galrarix.soltetia.CoreStd
{
    public class Block
    {
        public int IdBlock { get; set; } = 0;
        public int IdChaine { get; set; } = 0;
        public int OrdreBlock { get; set; } = 0;
        public DateTime TimeStamp { get; set; }
        public String PreviousHash { get; set; }
        public String Hash { get; set; }
        public String Data { get; set; }
        public int Pow { get; set; } = 0;       //reservé pour une POW (proof of work)

        public Block()
        { }
        /// <summary>
        /// Hash is computed here, so changing TimeStamp, PreviousHash or Data afterwards leaves a
        /// stored Hash that no longer matches CalculateHash.
        /// </summary>
        public Block(int _idChaine, DateTime _timeStamp, String _previousHash, string _data)
        {
            this.OrdreBlock = 0;
            this.IdChaine = _idChaine;
            this.TimeStamp = _timeStamp;
            this.PreviousHash = _previousHash;
            this.Data = _data;
            this.Hash = CalculateHash();
        }
        /// <summary>
        /// Pow, IdBlock, IdChaine and OrdreBlock are not hashed, so changing them leaves Hash
        /// matching.
        /// </summary>
        public String CalculateHash()
        {
            System.Security.Cryptography.SHA256 sha256 = System.Security.Cryptography.SHA256.Create();
            // A null PreviousHash or Data contributes an empty segment between the dashes, and
            // TimeStamp is rendered with the current culture's format.
            Byte[] inputBytes = System.Text.Encoding.ASCII.GetBytes($"{TimeStamp}-{PreviousHash??""}-{Data}");
            Byte[] outputBytes = sha256.ComputeHash(inputBytes);

            return Convert.ToBase64String(outputBytes);
        }

    }




}
