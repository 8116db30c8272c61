/*
 * Maps rows of a table named after the class, calle, for FreeSql and opt-in JSON; setters raise
 * OnPropertyChanged only on an actual change, comparing strings ordinally.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;

namespace DalsaVex
{
    [JsonObject(MemberSerialization.OptIn)]
    [Table(DisableSyncStructure = true)]
    public class calle : DataTableBase
    {
        private uint calleID = 0;
        private string consultaParcial;
        private string nombre;
        private string observacion;

        /// <summary>
        /// 编号
        /// </summary>
        [JsonProperty, Column(IsPrimary = true, IsIdentity = true)]
        public uint CalleID
        {
            get => this.calleID; set
            {
                if (this.calleID != value)
                {
                    this.calleID = value;
                    this.OnPropertyChanged();
                }
            }
        }
        /// <summary>
        /// StringLength -1 maps to an unbounded text column, and without IsNullable = false this
        /// column may hold NULL.
        /// </summary>
        [JsonProperty, Column(StringLength = -1)]
        public string ConsultaParcial
        {
            get => this.consultaParcial; set
            {
                if (!string.Equals(this.consultaParcial, value, StringComparison.Ordinal))
                {
                    this.consultaParcial = value;
                    this.OnPropertyChanged();
                }
            }
        }
        /// <summary>
        /// Nombre and Observacion are both declared NOT NULL with FreeSql's default string length,
        /// while their backing fields start as null.
        /// </summary>
        [JsonProperty, Column(IsNullable = false)]
        public string Nombre
        {
            get => this.nombre; set
            {
                if (!string.Equals(this.nombre, value, StringComparison.Ordinal))
                {
                    this.nombre = value;
                    this.OnPropertyChanged();
                }
            }
        }
        [JsonProperty, Column(IsNullable = false)]
        public string Observacion
        {
            get => this.observacion; set
            {
                if (!string.Equals(this.observacion, value, StringComparison.Ordinal))
                {
                    this.observacion = value;
                    this.OnPropertyChanged();
                }
            }
        }
    }
}
