/*
 * Records a token row with its type, token text, description, remark, completion flag and
 * timestamps. Each property notifies listeners through DataTableBase only when its value actually
 * changes. The defaults live on the fields: a new instance gets type 登录POS_管理员 and a CreateTime
 * equal to the local clock at construction. UpdateTime stays null until it is assigned.
 */
using FreeSql.DataAnnotations;
using System;
using System.ComponentModel;
using static DORVOLIO.Models.Dto.Enums;
using DORVOLIO.Models.Dto;

namespace DORVOLIO.Models.Entity
{
	public class Tokens:Dto.DataTableBase
	{
		private int id;
		private EnumsTokenType type = EnumsTokenType.登录POS_管理员;
		private string token;
		private string description;
		private string remark;
		private bool iscomplete;
		/// <summary>
		/// DateTime.Now gives local time, not UTC, taken at the moment the object is constructed.
		/// </summary>
		private DateTime createTime = DateTime.Now;
		private DateTime? updateTime;

		/// <summary>
		/// ID
		/// </summary>
		[Column(IsIdentity = true)]
		public int ID {
			get => id; set {
				if (id == value) return;
				id = value;
				OnPropertyChanged("ID");
			}
		}

		/// <summary>
		/// 方式
		/// </summary>
		[DisplayName("方式")]
		public EnumsTokenType Type {
			get => type; set {
				if (type == value) return;
				type = value;
				OnPropertyChanged("Type");
			}
		}

		public string Token {
			get => token; set {
				if (token == value) return;
				token = value;
				OnPropertyChanged("Token");
			}
		}

		/// <summary>
		/// 说明
		/// </summary>
		[DisplayName("说明")]
		public string Description {
			get => description; set {
				if (description == value) return;
				description = value;
				OnPropertyChanged("Description");
			}
		}

		/// <summary>
		/// 使用备注
		/// </summary>
		[DisplayName("使用备注")]
		public string Remark {
			get => remark; set {
				if (remark == value) return;
				remark = value;
				OnPropertyChanged("Remark");
			}
		}

		/// <summary>
		/// 完成
		/// </summary>
		[DisplayName("完成")]
		public bool IsComplete {
			get => iscomplete; set {
				if (iscomplete == value) return;
				iscomplete = value;
				OnPropertyChanged("IsComplete");
			}
		}

		/// <summary>
		/// 创建时间
		/// </summary>
		[DisplayName("创建时间")]
		public DateTime CreateTime {
			get => createTime; set {
				// DateTime equality compares only ticks, so the same clock value with a different
				// Kind counts as unchanged and raises no event.
				if (createTime == value) return;
				createTime = value;
				OnPropertyChanged("CreateTime");
			}
		}

		/// <summary>
		/// 更新时间
		/// </summary>
		[DisplayName("更新时间")]
		public DateTime? UpdateTime {
			get => updateTime; set {
				// Under nullable comparison, going from null to a date fires the event, while
				// assigning null over null does not.
				if (updateTime == value) return;
				updateTime = value;
				OnPropertyChanged("UpdateTime");
			}
		}



	}
}
