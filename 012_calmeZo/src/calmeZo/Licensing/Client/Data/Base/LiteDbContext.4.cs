/*
 * Nested helpers of LiteDbContext save and load schema entities in its LiteDB collections, all
 * holding the shared syncRoot lock so these reads and writes run one at a time. Each saver
 * performs an upsert: it looks the entity up by Id, updates the stored record if one exists or
 * inserts it otherwise, then commits the database. EntityLoader<T> chooses the collection by T and
 * returns the record with the given Id. Context and the entity or Id field must be set before Save
 * or LoadEntity is called.
 */
using System;
using calmeZo.Licensing.Client.Data.Base.Interfaces;
using calmeZo.Licensing.Models.Schema;
using LiteDB;

namespace calmeZo.Licensing.Client.Data.Base;

public partial class LiteDbContext : ILicenseDbContext, IBaseDbContext, IDisposable
{
	private sealed partial class RegionSaver
	{
		internal void Save()
		{
			lock (syncRoot)
			{
				if (Context.regions.FindById(Region.Id) != null)
				{
					Context.regions.Update(Region);
				}
				else
				{
					Context.regions.Insert(Region);
				}
				Context.database.Commit();
			}
		}
	}

	private sealed class UserSaveWork
	{
		public LiteDbContext Context;

		public User User;

		internal void Save()
		{
			lock (syncRoot)
			{
				if (Context.users.FindById(User.Id) != null)
				{
					Context.users.Update(User);
				}
				else
				{
					Context.users.Insert(User);
				}
				Context.database.Commit();
			}
		}
	}

	private sealed class VendorSaveWork
	{
		public LiteDbContext Context;

		public Vendor Vendor;

		internal void Save()
		{
			lock (syncRoot)
			{
				if (Context.vendors.FindById(Vendor.Id) != null)
				{
					Context.vendors.Update(Vendor);
				}
				else
				{
					Context.vendors.Insert(Vendor);
				}
				Context.database.Commit();
			}
		}
	}

	private sealed class EntityLoader<T>
	{
		public LiteDbContext Context;

		public int Id;

		internal T LoadEntity()
		{
			T result;
			lock (syncRoot)
			{
				// The new instance is used only to read T's runtime type, so T needs a public
				// parameterless constructor or Activator throws before any lookup.
				result = Activator.CreateInstance<T>();
				Type type = result.GetType();
				if (type == typeof(Certificate))
				{
					// When no record has this Id, FindById yields null and Convert.ChangeType
					// passes null through for a reference type, so the caller gets null rather
					// than an exception.
					result = (T)Convert.ChangeType(Context.certificates.FindById(Id), typeof(T));
				}
				else if (type == typeof(User))
				{
					result = (T)Convert.ChangeType(Context.users.FindById(Id), typeof(T));
				}
				else if (type == typeof(Machine))
				{
					result = (T)Convert.ChangeType(Context.machines.FindById(Id), typeof(T));
				}
				else if (type == typeof(City))
				{
					result = (T)Convert.ChangeType(Context.cities.FindById(Id), typeof(T));
				}
				else if (type == typeof(Company))
				{
					result = (T)Convert.ChangeType(Context.companies.FindById(Id), typeof(T));
				}
				else if (type == typeof(Country))
				{
					result = (T)Convert.ChangeType(Context.countries.FindById(Id), typeof(T));
				}
				else if (type == typeof(Mine))
				{
					result = (T)Convert.ChangeType(Context.mines.FindById(Id), typeof(T));
				}
				else if (type == typeof(Office))
				{
					result = (T)Convert.ChangeType(Context.offices.FindById(Id), typeof(T));
				}
				else if (type == typeof(Province))
				{
					result = (T)Convert.ChangeType(Context.provinces.FindById(Id), typeof(T));
				}
				else if (type == typeof(Region))
				{
					result = (T)Convert.ChangeType(Context.regions.FindById(Id), typeof(T));
				}
				else
				{
					// Any T outside the eleven handled schema types ends up here and throws
					// NotImplementedException.
					if (!(type == typeof(Vendor)))
					{
						throw new NotImplementedException();
					}
					result = (T)Convert.ChangeType(Context.vendors.FindById(Id), typeof(T));
				}
			}
			return result;
		}
	}

	private sealed partial class LabeledContext<T>
	{
		public LiteDbContext Context;

		public string Label;
	}
}
