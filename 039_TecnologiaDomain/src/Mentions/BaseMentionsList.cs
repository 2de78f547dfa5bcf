/*
 * Base for sources of mention items, where each subclass returns its items from Get.
 */
using System.Collections.Generic;

namespace Tecnologia.Domain.Mentions
{
    public abstract class BaseMentionsList
    {
        public abstract IEnumerable<MentionItem> Get();
    }
}
