using System.Collections.Generic;
using System.Linq;
using Ralvero.Common.Data;

namespace Ralvero.VALVARIO.KMV.Configs
{
	/// <summary>The menu ids of the user's favourite apps, in the order they were added.</summary>
	public class FavoriteAppConfig : ConfigBase
	{
		public List<string> Favorites { get; set; } = new List<string>();

		private IniFlow<FavoriteAppConfig> CreateFlow()
		{
			var f = new IniFlow<FavoriteAppConfig>(this);
			f.Add(x => x.Favorites, new List<string>());
			return f;
		}

		protected override bool ReadInner(IniBase ini) => CreateFlow().Read(ini);

		protected override bool WriteInner(IniBase ini, bool all) => CreateFlow().Write(ini, all);

		public List<string> GetFavorites() => Favorites.ToList();

		public void AddToFavorite(string menuId)
		{
			if (Favorites.Contains(menuId) == false) Favorites.Add(menuId);
		}

		public void RemoveFromFavorite(string menuId) => Favorites.Remove(menuId);

		/// <summary>Keeps each favourite once and drops empty ids.</summary>
		public override void Validate() => Favorites = Favorites.Where(x => string.IsNullOrEmpty(x) == false).Distinct().ToList();

		/// <summary>Drops favourites whose app no longer exists.</summary>
		public void Validate(List<string> validIds)
		{
			Favorites = Favorites.Where(validIds.Contains).ToList();
			Validate();
		}
	}
}
