/*
 * Extends ResCustomersLite with the remaining customer columns of the Customers table, so one
 * object serves both FreeSql persistence and JSON transfer. Each property wraps a private field.
 * Its setter returns early when the new value equals the stored one, and otherwise stores the
 * value and reports the property's name, so assigning an unchanged value raises nothing. PIC and
 * Synced go into JSON but are kept out of the table. Serialization is opt-in, so only members
 * marked JsonProperty are written and the private fields are not.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// The unique index uk_CustomerID is declared on the CustomerID column, so FreeSql builds it on
/// that column and no two rows may share a CustomerID.
/// </summary>
[Newtonsoft.Json.JsonObject(MemberSerialization.OptIn)]
[Index("uk_CustomerID", "CustomerID", true)]
[Table(Name = "Customers")]
public class ResCustomers : ResCustomersLite
{
	[JsonProperty]
	public string AddressNumber
	{
		get => addressNumber;
		set
		{
			// The comparison is ordinal, so "a" to "A" counts as a change and notifies, while null
			// to null does not.
			if (string.Equals(addressNumber, value, StringComparison.Ordinal)) return;
			addressNumber = value;
			OnPropertyChanged(nameof(AddressNumber));
		}
	}

	/// <summary>
	/// decimal(19,4) keeps four decimal places in the database, so 1.23456 is stored at that scale.
	/// </summary>
	[JsonProperty]
	[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
	public decimal? ConsumerOnOrder
	{
		get => consumerOnOrder;
		set
		{
			// Lifted == treats two nulls as equal, but null and 0 as different, so setting 0 over
			// null notifies.
			if (consumerOnOrder == value) return;
			consumerOnOrder = value;
			OnPropertyChanged(nameof(ConsumerOnOrder));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
	public decimal? ConsumerOnPurchase
	{
		get => consumerOnPurchase;
		set
		{
			if (consumerOnPurchase == value) return;
			consumerOnPurchase = value;
			OnPropertyChanged(nameof(ConsumerOnPurchase));
		}
	}

	[JsonProperty]
	public string ContactName
	{
		get => contactName;
		set
		{
			if (string.Equals(contactName, value, StringComparison.Ordinal)) return;
			contactName = value;
			OnPropertyChanged(nameof(ContactName));
		}
	}

	[JsonProperty]
	public float? Discount
	{
		get => discount;
		set
		{
			// Nullable.Equals uses float.Equals, which treats NaN as equal to NaN, so assigning
			// NaN a second time raises no notification.
			if (Nullable.Equals(discount, value)) return;
			discount = value;
			OnPropertyChanged(nameof(Discount));
		}
	}

	/// <summary>
	/// In FreeSql, StringLength -1 maps the column to the provider's unlimited text type.
	/// </summary>
	[JsonProperty]
	[FreeSql.DataAnnotations.Column(StringLength = -1)]
	public string Email
	{
		get => email;
		set
		{
			if (string.Equals(email, value, StringComparison.Ordinal)) return;
			email = value;
			OnPropertyChanged(nameof(Email));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(StringLength = 24)]
	public string Fax
	{
		get => fax;
		set
		{
			if (string.Equals(fax, value, StringComparison.Ordinal)) return;
			fax = value;
			OnPropertyChanged(nameof(Fax));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(StringLength = -1)]
	public string HomePage
	{
		get => homePage;
		set
		{
			if (string.Equals(homePage, value, StringComparison.Ordinal)) return;
			homePage = value;
			OnPropertyChanged(nameof(HomePage));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(StringLength = 128)]
	public string last_operation
	{
		get => lastOperation;
		set
		{
			if (string.Equals(lastOperation, value, StringComparison.Ordinal)) return;
			lastOperation = value;
			OnPropertyChanged(nameof(last_operation));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(StringLength = 128)]
	public string lastOnline
	{
		get => lastOnlineValue;
		set
		{
			if (string.Equals(lastOnlineValue, value, StringComparison.Ordinal)) return;
			lastOnlineValue = value;
			OnPropertyChanged(nameof(lastOnline));
		}
	}

	[JsonProperty]
	public DateTime? LastPurchaseDate
	{
		get => lastPurchaseDate;
		set
		{
			// DateTime equality compares ticks only, so a value that differs only in Kind counts
			// as unchanged and raises nothing.
			if (lastPurchaseDate == value) return;
			lastPurchaseDate = value;
			OnPropertyChanged(nameof(LastPurchaseDate));
		}
	}

	[JsonProperty]
	public int? PayDays
	{
		get => payDays;
		set
		{
			if (payDays == value) return;
			payDays = value;
			OnPropertyChanged(nameof(PayDays));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(StringLength = -1)]
	public string Picture
	{
		get => picture;
		set
		{
			if (string.Equals(picture, value, StringComparison.Ordinal)) return;
			picture = value;
			OnPropertyChanged(nameof(Picture));
		}
	}

	[JsonProperty]
	public int? Prepaid
	{
		get => prepaid;
		set
		{
			if (prepaid == value) return;
			prepaid = value;
			OnPropertyChanged(nameof(Prepaid));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(StringLength = -1)]
	public string Remark
	{
		get => remark;
		set
		{
			if (string.Equals(remark, value, StringComparison.Ordinal)) return;
			remark = value;
			OnPropertyChanged(nameof(Remark));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(IsIgnore = true)]
	[DisplayName("图片")]
	public string PIC
	{
		get => pic;
		set
		{
			if (string.Equals(pic, value, StringComparison.Ordinal)) return;
			// SetProperty is passed the field by reference, so it does the store and notify that
			// other setters do inline; the check above skips the call for equal strings.
			SetProperty(ref pic, value, nameof(PIC));
		}
	}

	[JsonProperty]
	[FreeSql.DataAnnotations.Column(IsIgnore = true)]
	[DisplayName("同步标识")]
	public bool Synced
	{
		get => synced;
		set
		{
			if (synced == value) return;
			synced = value;
			OnPropertyChanged(nameof(Synced));
		}
	}
	
	/// <summary>
	/// DebuggerBrowsable Never hides the backing fields in the debugger, leaving only the
	/// properties in view.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string addressNumber;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private decimal? consumerOnOrder;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private decimal? consumerOnPurchase;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string contactName;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private float? discount;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string email;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string fax;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string homePage;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string lastOperation;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string lastOnlineValue;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private DateTime? lastPurchaseDate;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private int? payDays;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string picture;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private int? prepaid;

	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private string remark;

	private string pic;

	/// <summary>
	/// This field holds the flag's default of false until a setter assigns true.
	/// </summary>
	[DebuggerBrowsable(DebuggerBrowsableState.Never)]
	private bool synced;
}
