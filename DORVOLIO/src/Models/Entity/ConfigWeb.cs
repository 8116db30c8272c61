/*
 * Three classes map rows of the same configWeb table for FreeSql and Json.NET. ConfigWeb and
 * ConfigWebApp carry the editable columns. Their setters return early on an unchanged value and
 * otherwise call OnPropertyChanged from Dto.DataTableBase, so listeners only hear real changes.
 * ConfigWebApp has the same columns as ConfigWeb except keyGroup. ConfigWebLite reads only the key
 * and value.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// With OptIn, only members marked JsonProperty are serialized; unmarked members, including any
    /// inherited ones, are left out of the JSON.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(Name = "configWeb")]
    public class ConfigWeb : Dto.DataTableBase
    {
       
        /// <summary>
        /// IsIdentity lets the database assign the ID on insert.
        /// </summary>
        [Column(IsIdentity = true)]
        [JsonProperty]
        public int ID { get => _ID; set { if (_ID == value) return; _ID = value; OnPropertyChanged("ID"); } }
        private int _ID;

        [DisplayName("分组")]
        [Column(StringLength = 128)]
        [JsonProperty]
        public string keyGroup { get => _keyGroup; set { if (_keyGroup == value) return; _keyGroup = value; OnPropertyChanged("keyGroup"); } }
        /// <summary>
        /// Unlike the other text fields, this one starts as an empty string rather than null, so a
        /// new row has a group value even if it is never set.
        /// </summary>
        private string _keyGroup = "";

        [DisplayName("Key")]
        [Column(StringLength = 128)]
        [JsonProperty]
        public string keyname { get => _keyname; set { if (_keyname == value) return; _keyname = value; OnPropertyChanged("keyname"); } }
        private string _keyname;

        [DisplayName("名称")]
        [Column(StringLength = 128)]
        [JsonProperty]
        public string Descr { get => _Descr; set { if (_Descr == value) return; _Descr = value; OnPropertyChanged("Descr"); } }
        private string _Descr;

        [DisplayName("值")]
        [Column(StringLength = 3000)]
        [JsonProperty]
        public string kevalue { get => _kevalue; set { if (_kevalue == value) return; _kevalue = value; OnPropertyChanged("kevalue"); } }
        private string _kevalue;

        [DisplayName("类型")]
        [JsonProperty]
        public EnumsRes.KeyType KeyType { get => _KeyType; set { if (_KeyType == value) return; _KeyType = value; OnPropertyChanged("KeyType"); } }
        private EnumsRes.KeyType _KeyType;

        /// <summary>
        /// The getter turns a null backing value into false, so readers see only true or false.
        /// Assigning null when false is stored still counts as a change, so it stores null and
        /// raises a notification.
        /// </summary>
        [DisplayName("数字")]
        [JsonProperty]
        public bool? bitOnly { get => _bitOnly ?? false; set { if (_bitOnly == value) return; _bitOnly = value; OnPropertyChanged("bitOnly"); } }
        private bool? _bitOnly = false;
    }

    /// <summary>
    /// DisableSyncStructure keeps FreeSql from creating or altering the table from this narrower
    /// class, which shares configWeb with the full entities.
    /// </summary>
    [Table(Name = "configWeb", DisableSyncStructure = true)]
    public class ConfigWebLite
    {
        /// <summary>
        /// The getter removes every "T-" in the stored key, not just a leading one. For example,
        /// "T-Title" reads as "Title", "AT-B" reads as "AB", and null stays null. The setter stores
        /// the raw value.
        /// </summary>
        [DisplayName("Key")]
        [Column(StringLength = 128)]
        [JsonProperty]
        public string keyname { get => _keyname?.Replace( "T-",""); set=> _keyname = value; }
        private string _keyname;

        [DisplayName("设置值")]
        [Column(StringLength = 3000)]
        [JsonProperty]
        public string kevalue { get; set; }
    }



    /// <summary>
    /// 安卓
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(Name = "configWeb")]
    public class ConfigWebApp: Dto.DataTableBase
    {
       
        [Column(IsIdentity = true)]
        [JsonProperty]
        public int ID { get => _ID; set { if (_ID == value) return; _ID = value; OnPropertyChanged("ID"); } }
        private int _ID;

     

        [DisplayName("Key")]
        [Column(StringLength = 128)]
        [JsonProperty]
        public string keyname { get => _keyname; set { if (_keyname == value) return; _keyname = value; OnPropertyChanged("keyname"); } }
        private string _keyname;

        [DisplayName("名称")]
        [Column(StringLength = 128)]
        [JsonProperty]
        public string Descr { get => _Descr; set { if (_Descr == value) return; _Descr = value; OnPropertyChanged("Descr"); } }
        private string _Descr;

        [DisplayName("值")]
        [Column(StringLength = 3000)]
        [JsonProperty]
        public string kevalue { get => _kevalue; set { if (_kevalue == value) return; _kevalue = value; OnPropertyChanged("kevalue"); } }
        private string _kevalue;

        [DisplayName("类型")]
        [JsonProperty]
        public EnumsRes.KeyType KeyType { get => _KeyType; set { if (_KeyType == value) return; _KeyType = value; OnPropertyChanged("KeyType"); } }
        private EnumsRes.KeyType _KeyType;

        [DisplayName("数字")]
        [JsonProperty]
        public bool? bitOnly { get => _bitOnly ?? false; set { if (_bitOnly == value) return; _bitOnly = value; OnPropertyChanged("bitOnly"); } }
        private bool? _bitOnly = false;
    }
}
