/*
 * Extends CategoriesBase with seller, supplier and parent IDs, a navigation to the parent
 * category, and PIC and Synced values kept only in memory and JSON. FreeSql JsonMap stores fjson
 * as serialized JSON in one column, and its getter never hands back null. CategoryParentName is
 * read through the CategoriesParents navigation, so it stays null until that navigation is loaded
 * or assigned. Setting the navigation announces both properties.
 */
using DORVOLIO.Models.Entity;
using Newtonsoft.Json;
using System;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesLite : CategoriesBase
    {
        [JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string PIC
        {
            get { return pic; }
            set
            {
                if (!string.Equals(pic, value))
                {
                    // Unlike the other setters in this class, PIC is written through SetProperty
                    // instead of a direct field assignment.
                    SetProperty(ref pic, value, nameof(PIC), null, true);
                }
            }
        }

        private string pic;

        [JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public bool Synced
        {
            get { return _Synced; }
            set
            {
                if (_Synced != value)
                {
                    _Synced = value;
                    OnPropertyChanged(nameof(Synced));
                }
            }
        }

        private bool _Synced = false;

        [DisplayName("店铺ID"), JsonProperty]
        public int? SellerID
        {
            get { return _SellerID; }
            set
            {
                // Nullable.Equals treats two nulls as equal and a null against a number as
                // different.
                if (!Nullable.Equals(_SellerID, value))
                {
                    _SellerID = value;
                    OnPropertyChanged(nameof(SellerID));
                }
            }
        }

        private int? _SellerID;

        [FreeSql.DataAnnotations.JsonMap, JsonProperty, FreeSql.DataAnnotations.Column(StringLength = -2)]
        public CategoriesFjson fjson
        {
            get
            {
                try
                {
                    // A null field is replaced by an empty CategoriesFjson and kept, so later
                    // reads and edits on the returned object all reach the same instance.
                    _fJson = _fJson ?? new CategoriesFjson() { };
                }
                catch (Exception)
                {
                    return new CategoriesFjson();
                }
                return _fJson;
            }
            set
            {
                if (!object.Equals(_fJson, value))
                {
                    // Assigning null stores a fresh empty object, so the getter's non-null result
                    // still holds after any set.
                    _fJson = value ?? new CategoriesFjson();
                    OnPropertyChanged(nameof(fjson));
                }
            }
        }

        private CategoriesFjson _fJson = default;

        [DisplayName("供应商ID"), JsonProperty]
        public int? SupplierID
        {
            // Null reads as 1: after SupplierID = null the getter returns 1, and the field itself
            // starts at 1.
            get { return _SupplierID ?? 1; }
            set
            {
                if (!Nullable.Equals(_SupplierID, value))
                {
                    _SupplierID = value;
                    OnPropertyChanged(nameof(SupplierID));
                }
            }
        }

        private int? _SupplierID = 1;

        [DisplayName("顶级分类ID"), JsonProperty]
        public int CategoryParentID
        {
            get { return _CategoryParentID; }
            set { if (this._CategoryParentID != value) { this._CategoryParentID = value; OnPropertyChanged(nameof(CategoryParentID)); } }
        }

        private int _CategoryParentID;

        /// <summary>
        /// This property has no setter and no column, and it returns null whenever
        /// CategoriesParents is null.
        /// </summary>
        [DisplayName("顶级分类"), JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string CategoryParentName { get { return CategoriesParents?.CategoryParentName; } }

        /// <summary>
        /// Navigate(nameof(CategoryParentID)) resolves the parent row through this class's
        /// CategoryParentID.
        /// </summary>
        [FreeSql.DataAnnotations.Navigate(nameof(CategoryParentID))]
        public virtual CategoriesParents CategoriesParents
        {
            get { return _CategoriesParents; }
            // CategoryParentName is announced first because its value is computed from this
            // navigation.
            set { if (!object.Equals(_CategoriesParents, value)) { this._CategoriesParents = value; OnPropertyChanged(nameof(CategoryParentName)); OnPropertyChanged(nameof(CategoriesParents)); } }
        }

        private CategoriesParents _CategoriesParents;
    }
}
