/*
 * Reads categories as a collection for a given parent id, as the single working category, or as a
 * tree of TreeNode elements.
 */
using System.Collections.Generic;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

namespace Galtarix.TransConf.Repository.Interface.ServiceInterfaces
{
    public interface ITotalAgilityCategoriesService
    {
        ICollection<CategoryIdentity> GetCategories(string parentCategoryId);

        CategoryIdentity GetWorkingCategory();

        TreeNode<CategoryIdentity> GetCategoryTree();
    }
}
