/*
 * Internal wrapping service for categories by session id, offering filtered listing, a single
 * category, add, delete and the immediate subcategories of a parent. TotalAgilityCategoriesService
 * builds its lists and trees from GetCategories and GetImmediateSubcategories.
 */
using Agility.Sdk.Model.Categories;

namespace Galtarix.CEBPM.Server.Repository.Connector.ServiceInterfaces
{
    internal interface ICategoryService : IWrappingService
    {
        CategorySummaryCollection GetCategories(string sessionId, CategoryFilter categoryFilter);
        Category GetCategory(string sessionId, CategoryIdentity categoryIdentity);
        CategoryIdentity AddCategory(string sessionId, Category category);
        void DeleteCategory(string sessionId, CategoryIdentity category);

        CategorySummaryCollection GetImmediateSubcategories(string sessionId, CategoryIdentity parentCategoryIdentity);
    }
}
