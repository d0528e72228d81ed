/*
 * Maps the fenix.logpwd table as twenty smallint properties: a LogLength plus ten Log pair
 * columns, and a PwdLength plus eight Pwd pair columns. Property names differ from column names,
 * such as LogLength for loglen, so the Column attributes carry the mapping. No property carries a
 * Key attribute and none is named Id, so the class has no key by convention either.
 */
using System.ComponentModel.DataAnnotations.Schema;

namespace ALTEVO.FenixAvaConnector.Contracts.FenixModels
{
    [Table("logpwd", Schema = "fenix")]
    public class LogPwd
    {
        #region Properties
        /// <summary>
        /// Every property is a non-nullable short, so each column is read as a value and a database
        /// null has no representation here.
        /// </summary>
        [Column("loglen", TypeName = "smallint")]
        public short LogLength { get; set; }

        [Column("log12", TypeName = "smallint")]
        public short Log12 { get; set; }

        [Column("log34", TypeName = "smallint")]
        public short Log34 { get; set; }

        [Column("log56", TypeName = "smallint")]
        public short Log56 { get; set; }

        [Column("log78", TypeName = "smallint")]
        public short Log78 { get; set; }

        [Column("log9a", TypeName = "smallint")]
        public short Log9A { get; set; }

        [Column("logbc", TypeName = "smallint")]
        public short LogBC { get; set; }

        [Column("logde", TypeName = "smallint")]
        public short LogDE { get; set; }

        [Column("logfg", TypeName = "smallint")]
        public short LogFG { get; set; }

        [Column("loghi", TypeName = "smallint")]
        public short LogHI { get; set; }

        [Column("logjk", TypeName = "smallint")]
        public short LogJK { get; set; }

        /// <summary>
        /// The Pwd group stops at PwdFG, two columns short of the Log group, which continues to
        /// LogHI and LogJK.
        /// </summary>
        [Column("pwdlen", TypeName = "smallint")]
        public short PwdLength { get; set; }

        [Column("pwd12", TypeName = "smallint")]
        public short Pwd12 { get; set; }

        [Column("pwd34", TypeName = "smallint")]
        public short Pwd34 { get; set; }

        [Column("pwd56", TypeName = "smallint")]
        public short Pwd56 { get; set; }

        [Column("pwd78", TypeName = "smallint")]
        public short Pwd78 { get; set; }

        [Column("pwd9a", TypeName = "smallint")]
        public short Pwd9A { get; set; }

        [Column("pwdbc", TypeName = "smallint")]
        public short PwdBC { get; set; }

        [Column("pwdde", TypeName = "smallint")]
        public short PwdDE { get; set; }

        [Column("pwdfg", TypeName = "smallint")]
        public short PwdFG { get; set; }
        #endregion
    }
}
