/*
 * Forwards category calls to the TotalAgility SDK category service: filtered listing, single
 * lookup, add, delete and listing immediate subcategories of a parent. Each call is wrapped in a
 * TotalAgilitySdkEndpointReplacer.Use scope opened with the location from SetServiceLocation,
 * which is null until that method is called. Arguments and return values pass through unchanged.
 */
using System.ServiceModel.Channels;
using Agility.Sdk.Model.Categories;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceWrappers
{
    internal class CategoryService : TotalAgility.Sdk.CategoryService, ServiceInterfaces.ICategoryService, ServiceInterfaces.IWrappingService
    {
        private string _serviceLocation;

        public CategoryService(Binding binding) : base(binding) { }

        public CategoryService()
        {
        }

        public CategorySummaryCollection GetCategories(string sessionId, CategoryFilter categoryFilter)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetCategories(sessionId, categoryFilter);
            }
        }

        public Category GetCategory(string sessionId, CategoryIdentity categoryIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetCategory(sessionId, categoryIdentity);
            }
        }

        /// <summary>
        /// Returns the identity the base assigns to the new category.
        /// </summary>
        public CategoryIdentity AddCategory(string sessionId, Category category)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.AddCategory(sessionId, category);
            }
        }

        /// <summary>
        /// Despite its name, the category parameter is an identity, forwarded as is.
        /// </summary>
        public void DeleteCategory(string sessionId, CategoryIdentity category)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                base.DeleteCategory(sessionId, category);
            }
        }

        /// <summary>
        /// Only the parent's direct children come from this base call; the wrapper does not walk
        /// deeper levels.
        /// </summary>
        public CategorySummaryCollection GetImmediateSubcategories(string sessionId, CategoryIdentity parentCategoryIdentity)
        {
            using (TotalAgilitySdkEndpointReplacer.Use(_serviceLocation))
            {
                return base.GetImmediateSubcategories(sessionId, parentCategoryIdentity);
            }
        }

        /// <summary>
        /// Shared by all five category methods on this instance.
        /// </summary>
        public void SetServiceLocation(string serviceLocation)
        {
            _serviceLocation = serviceLocation;
        }
    }
}
